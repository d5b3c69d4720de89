// Stand-in for the DevExpress WinForms suite (not served by any registry): RadioGroupItemCollection.
using System;
using System.Collections;

namespace DevExpress.XtraEditors.Controls
{
    public class RadioGroupItemCollection : CollectionBase
    {
        internal Action Changed;
        int updateCount;

        public RadioGroupItem this[int index] => (RadioGroupItem)List[index];
        public int Add(RadioGroupItem item) => List.Add(item);
        public void AddRange(RadioGroupItem[] items) { BeginUpdate(); try { foreach (var i in items) List.Add(i); } finally { EndUpdate(); } }
        public void Insert(int index, RadioGroupItem item) => List.Insert(index, item);
        public void Remove(RadioGroupItem item) => List.Remove(item);
        public int IndexOf(RadioGroupItem item) => List.IndexOf(item);
        public bool Contains(RadioGroupItem item) => List.Contains(item);

        /// <summary>The index of the item with that value, or -1.</summary>
        public int GetItemIndexByValue(object value)
        {
            for (int i = 0; i < Count; i++) if (ValuesEqual(this[i].Value, value)) return i;
            return -1;
        }

        internal static bool ValuesEqual(object a, object b)
        {
            if (Equals(a, b)) return true;
            if (a == null || b == null || a is DBNull || b is DBNull) return false;
            return a.ToString() == b.ToString();
        }

        public void BeginUpdate() { updateCount++; }
        public void EndUpdate() { if (updateCount > 0 && --updateCount == 0) Changed?.Invoke(); }
        void Notify() { if (updateCount == 0) Changed?.Invoke(); }
        protected override void OnInsertComplete(int index, object value) { ((RadioGroupItem)value).Changed = Notify; Notify(); }
        protected override void OnRemoveComplete(int index, object value) => Notify();
        protected override void OnClearComplete() => Notify();
    }
}
