// Stand-in for the DevExpress WinForms suite (not served by any registry): ComboBoxItemCollection.
using System;
using System.Collections;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>The items of a combo box editor; changes reach the real ComboBox through Changed.</summary>
    public class ComboBoxItemCollection : CollectionBase
    {
        internal Action Changed;
        int updateCount;

        public ComboBoxItemCollection() { }

        public virtual object this[int index] { get => List[index]; set => List[index] = value; }
        public int Add(object item) => List.Add(item);
        public void AddRange(ICollection items) { BeginUpdate(); try { foreach (var i in items) List.Add(i); } finally { EndUpdate(); } }
        public void AddRange(object[] items) { AddRange((ICollection)items); }
        public void Insert(int index, object item) => List.Insert(index, item);
        public void Remove(object item) => List.Remove(item);
        public int IndexOf(object item) => List.IndexOf(item);
        public bool Contains(object item) => List.Contains(item);
        public void BeginUpdate() { updateCount++; }
        public void EndUpdate() { if (updateCount > 0 && --updateCount == 0) Changed?.Invoke(); }
        public void Assign(ComboBoxItemCollection source)
        {
            BeginUpdate(); try { Clear(); if (source != null) foreach (var i in source) List.Add(i); } finally { EndUpdate(); }
        }

        void Notify() { if (updateCount == 0) Changed?.Invoke(); }
        protected override void OnInsertComplete(int index, object value) => Notify();
        protected override void OnRemoveComplete(int index, object value) => Notify();
        protected override void OnSetComplete(int index, object oldValue, object newValue) => Notify();
        protected override void OnClearComplete() => Notify();
    }
}
