// Part of the stand-in for the DevExpress WinForms suite (XtraGrid): the rows a column view shows, as a list the grid
// control's DataGridView binds to. Over a DataView (a table's default view included) it keeps a private view of the
// same table, so the view's own sorting and filtering leave the caller's view alone; sorts that need a comparison of
// the caller's own (custom sorting) or lists that cannot sort put the rows in an order computed here.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraGrid.Views.Base
{
    internal sealed class ViewList : IBindingList, ITypedList, IDisposable
    {
        private readonly IList source;
        private readonly DataView baseView;
        private readonly DataView own;
        private readonly IList inner;
        private int[] order;
        private string filter = string.Empty;
        private string sort = string.Empty;
        private Comparison<object> comparison;
        private Dictionary<DataRow, int> sourceIndex;

        public ViewList(IList source)
        {
            this.source = source;
            baseView = source as DataView;
            if (baseView != null)
            {
                own = new DataView(baseView.Table, baseView.RowFilter, baseView.Sort, baseView.RowStateFilter);
                inner = own;
                baseView.ListChanged += OnBaseChanged;
            }
            else inner = source;
            IBindingList binding = inner as IBindingList;
            if (binding != null) binding.ListChanged += OnInnerChanged;
        }

        public event ListChangedEventHandler ListChanged;

        // The caller's own list (a table's default view for a table).
        public IList Source
        {
            get { return source; }
        }

        public bool CanFilter
        {
            get { return own != null; }
        }

        // Shows only rows matching a row filter (on top of the caller's view's own filter).
        public void SetFilter(string rowFilter)
        {
            filter = rowFilter ?? string.Empty;
            if (own == null) return;
            string basis = baseView.RowFilter;
            own.RowFilter = string.IsNullOrEmpty(basis) ? filter : string.IsNullOrEmpty(filter) ? basis : "(" + basis + ") AND (" + filter + ")";
        }

        // Orders the rows by a sort expression, or by a comparison when one is given (or the list cannot sort itself).
        public void SetSort(string sortExpression, Comparison<object> compare)
        {
            sort = sortExpression ?? string.Empty;
            comparison = compare;
            if (own != null && compare == null)
            {
                order = null;
                own.Sort = string.IsNullOrEmpty(sort) ? baseView.Sort : sort;
                return;
            }
            if (own != null) own.Sort = baseView.Sort;
            Reorder();
            Raise(new ListChangedEventArgs(ListChangedType.Reset, -1));
        }

        private void Reorder()
        {
            if (comparison == null)
            {
                order = null;
                return;
            }
            Comparison<object> compare = comparison;
            order = Enumerable.Range(0, inner.Count).OrderBy(i => inner[i], Comparer<object>.Create((a, b) => compare(a, b))).ToArray();
        }

        // The position of a row in the caller's own list.
        public int SourceIndexOf(object item)
        {
            DataRowView rowView = item as DataRowView;
            if (rowView != null && baseView != null)
            {
                if (sourceIndex == null)
                {
                    sourceIndex = new Dictionary<DataRow, int>();
                    for (int i = 0; i < baseView.Count; i++) sourceIndex[baseView[i].Row] = i;
                }
                int index;
                return sourceIndex.TryGetValue(rowView.Row, out index) ? index : -1;
            }
            return source.IndexOf(item);
        }

        private void OnBaseChanged(object sender, ListChangedEventArgs e)
        {
            sourceIndex = null;
            if (e.ListChangedType != ListChangedType.Reset) return;
            // The caller changed its view's filter or order: follow it.
            SetFilter(filter);
            if (comparison == null && string.IsNullOrEmpty(sort)) own.Sort = baseView.Sort;
        }

        private void OnInnerChanged(object sender, ListChangedEventArgs e)
        {
            if (order != null || comparison != null)
            {
                Reorder();
                Raise(new ListChangedEventArgs(ListChangedType.Reset, -1));
                return;
            }
            Raise(e);
        }

        private void Raise(ListChangedEventArgs e)
        {
            ListChanged?.Invoke(this, e);
        }

        private int Map(int index)
        {
            return order == null ? index : order[index];
        }

        public object this[int index]
        {
            get { return inner[Map(index)]; }
            set { throw new NotSupportedException(); }
        }

        public int Count
        {
            get { return order == null ? inner.Count : order.Length; }
        }

        public int IndexOf(object value)
        {
            int index = inner.IndexOf(value);
            if (index < 0 || order == null) return index;
            return Array.IndexOf(order, index);
        }

        public bool Contains(object value)
        {
            return inner.Contains(value);
        }

        public void RemoveAt(int index)
        {
            inner.RemoveAt(Map(index));
        }

        public void Remove(object value)
        {
            int index = IndexOf(value);
            if (index >= 0) RemoveAt(index);
        }

        public object AddNew()
        {
            IBindingList binding = inner as IBindingList;
            if (binding == null) throw new NotSupportedException();
            return binding.AddNew();
        }

        public bool AllowNew
        {
            get { IBindingList binding = inner as IBindingList; return binding != null && binding.AllowNew; }
        }

        public bool AllowEdit
        {
            get { return true; }
        }

        public bool AllowRemove
        {
            get { return !inner.IsFixedSize; }
        }

        public bool SupportsChangeNotification
        {
            get { return true; }
        }

        public bool SupportsSearching
        {
            get { return false; }
        }

        public bool SupportsSorting
        {
            get { return false; }
        }

        public bool IsSorted
        {
            get { return false; }
        }

        public PropertyDescriptor SortProperty
        {
            get { return null; }
        }

        public ListSortDirection SortDirection
        {
            get { return ListSortDirection.Ascending; }
        }

        public void AddIndex(PropertyDescriptor property)
        {
        }

        public void RemoveIndex(PropertyDescriptor property)
        {
        }

        public void ApplySort(PropertyDescriptor property, ListSortDirection direction)
        {
            throw new NotSupportedException();
        }

        public void RemoveSort()
        {
        }

        public int Find(PropertyDescriptor property, object key)
        {
            throw new NotSupportedException();
        }

        public int Add(object value)
        {
            throw new NotSupportedException();
        }

        public void Clear()
        {
            throw new NotSupportedException();
        }

        public void Insert(int index, object value)
        {
            throw new NotSupportedException();
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool IsFixedSize
        {
            get { return false; }
        }

        public bool IsSynchronized
        {
            get { return false; }
        }

        public object SyncRoot
        {
            get { return this; }
        }

        public void CopyTo(Array array, int index)
        {
            for (int i = 0; i < Count; i++) array.SetValue(this[i], index + i);
        }

        public IEnumerator GetEnumerator()
        {
            for (int i = 0; i < Count; i++) yield return this[i];
        }

        public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors)
        {
            return ListBindingHelper.GetListItemProperties(inner, listAccessors);
        }

        public string GetListName(PropertyDescriptor[] listAccessors)
        {
            return string.Empty;
        }

        public void Dispose()
        {
            if (baseView != null) baseView.ListChanged -= OnBaseChanged;
            IBindingList binding = inner as IBindingList;
            if (binding != null) binding.ListChanged -= OnInnerChanged;
            if (own != null) own.Dispose();
        }
    }
}
