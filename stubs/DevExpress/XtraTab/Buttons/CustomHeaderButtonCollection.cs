// Stand-in for the DevExpress WinForms suite (not served by any registry): CustomHeaderButtonCollection.
using System.Collections;

namespace DevExpress.XtraTab.Buttons
{
    /// <summary>Extra buttons in the tab header. Remembered.</summary>
    public class CustomHeaderButtonCollection : CollectionBase
    {
        public object this[int index] => List[index];
        public int Add(object button) => List.Add(button);
        public void AddRange(object[] buttons) { foreach (var b in buttons) List.Add(b); }
    }
}
