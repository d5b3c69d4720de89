// Stand-in for the DevExpress WinForms suite (not served by any registry): ButtonCollection.
using System.Collections;

namespace DevExpress.XtraEditors.ButtonsPanelControl
{
    /// <summary>Buttons in a group's caption bar. Remembered.</summary>
    public class ButtonCollection : CollectionBase
    {
        public object this[int index] => List[index];
        public int Add(object button) => List.Add(button);
        public void AddRange(object[] buttons) { foreach (var b in buttons) List.Add(b); }
    }
}
