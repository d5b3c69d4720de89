// Stand-in for the DevExpress WinForms suite (not served by any registry): CheckedListBoxItemCollection.
using System.Collections;
using System.Windows.Forms;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>The items of a checked list box (kept in the real ListBox's item list) or of a checked combo box.</summary>
    public class CheckedListBoxItemCollection : IEnumerable
    {
        readonly IList items;
        internal System.Action Changed;

        public CheckedListBoxItemCollection() : this(new ArrayList()) { }
        internal CheckedListBoxItemCollection(IList items) { this.items = items; }

        public int Count => items.Count;
        /// <summary>
        /// An entry stored as a plain object comes back wrapped in a new CheckedListBoxItem on each
        /// read, so a CheckState set on it is lost; DevExpress keeps CheckState on its items.
        /// </summary>
        public CheckedListBoxItem this[int index] => items[index] as CheckedListBoxItem ?? new CheckedListBoxItem(items[index]);

        public int Add(object value) => Done(items.Add(value is CheckedListBoxItem c ? c : new CheckedListBoxItem(value)));
        public int Add(object value, bool isChecked) => Done(items.Add(new CheckedListBoxItem(value, isChecked)));
        public int Add(object value, CheckState state) => Done(items.Add(new CheckedListBoxItem(value, state)));
        public int Add(object value, string description) => Done(items.Add(new CheckedListBoxItem(value, description)));
        public int Add(object value, string description, CheckState state, bool enabled) => Done(items.Add(new CheckedListBoxItem(value, description, state, enabled)));
        public void AddRange(CheckedListBoxItem[] newItems) { foreach (var i in newItems) items.Add(i); Changed?.Invoke(); }
        public void Insert(int index, object value) { items.Insert(index, value is CheckedListBoxItem c ? c : new CheckedListBoxItem(value)); Changed?.Invoke(); }
        public void Remove(object item) { int i = IndexOf(item); if (i >= 0) items.RemoveAt(i); Changed?.Invoke(); }
        public void RemoveAt(int index) { items.RemoveAt(index); Changed?.Invoke(); }
        public void Clear() { items.Clear(); Changed?.Invoke(); }
        public bool Contains(object item) => IndexOf(item) >= 0;

        public int IndexOf(object item)
        {
            for (int i = 0; i < items.Count; i++)
                if (Equals(items[i], item) || (items[i] is CheckedListBoxItem c && Equals(c.Value, item))) return i;
            return -1;
        }

        int Done(int index) { Changed?.Invoke(); return index; }

        public IEnumerator GetEnumerator() { for (int i = 0; i < items.Count; i++) yield return this[i]; }
    }
}
