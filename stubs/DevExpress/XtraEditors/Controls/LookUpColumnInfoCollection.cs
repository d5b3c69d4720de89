// Stand-in for the DevExpress WinForms suite (not served by any registry): LookUpColumnInfoCollection.
using System;
using System.Collections;

namespace DevExpress.XtraEditors.Controls
{
    public class LookUpColumnInfoCollection : CollectionBase
    {
        internal Action Changed;

        public LookUpColumnInfo this[int index] => (LookUpColumnInfo)List[index];
        public LookUpColumnInfo this[string fieldName]
        {
            get { foreach (LookUpColumnInfo c in List) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c; return null; }
        }
        public int Add(LookUpColumnInfo column) => List.Add(column);
        public void AddRange(LookUpColumnInfo[] columns) { foreach (var c in columns) List.Add(c); }
        public void Insert(int index, LookUpColumnInfo column) => List.Insert(index, column);
        public void Remove(LookUpColumnInfo column) => List.Remove(column);
        public int IndexOf(LookUpColumnInfo column) => List.IndexOf(column);
        public bool Contains(LookUpColumnInfo column) => List.Contains(column);

        protected override void OnInsertComplete(int index, object value) => Changed?.Invoke();
        protected override void OnRemoveComplete(int index, object value) => Changed?.Invoke();
        protected override void OnClearComplete() => Changed?.Invoke();
    }
}
