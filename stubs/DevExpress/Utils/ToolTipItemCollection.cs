// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipItemCollection.
using System.Collections;

namespace DevExpress.Utils
{
    public class ToolTipItemCollection : CollectionBase
    {
        public BaseToolTipItem this[int index] => (BaseToolTipItem)List[index];
        public int Add(BaseToolTipItem item) => List.Add(item);
        public ToolTipItem Add(string text) { var i = new ToolTipItem { Text = text }; List.Add(i); return i; }
        public void Insert(int index, BaseToolTipItem item) => List.Insert(index, item);
        public void Remove(BaseToolTipItem item) => List.Remove(item);
        public bool Contains(BaseToolTipItem item) => List.Contains(item);
    }
}
