// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Columns.GridColumnCollection, the columns of a view.
// Looking a column up by string finds it by field name (then by name).
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Columns
{
    public class GridColumnCollection : IEnumerable
    {
        private readonly List<GridColumn> list = new List<GridColumn>();
        private readonly ColumnView view;

        internal GridColumnCollection(ColumnView view)
        {
            this.view = view;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public GridColumn this[int index]
        {
            get { return list[index]; }
        }

        public GridColumn this[string fieldName]
        {
            get { return ColumnByFieldName(fieldName) ?? ColumnByName(fieldName); }
        }

        public GridColumn ColumnByFieldName(string fieldName)
        {
            if (fieldName == null) return null;
            return list.Find(c => string.Equals(c.FieldName, fieldName, System.StringComparison.OrdinalIgnoreCase));
        }

        public GridColumn ColumnByName(string name)
        {
            if (name == null) return null;
            return list.Find(c => string.Equals(c.Name, name, System.StringComparison.OrdinalIgnoreCase));
        }

        public GridColumn Add()
        {
            GridColumn column = new GridColumn();
            Add(column);
            return column;
        }

        public void Add(GridColumn column)
        {
            if (column == null || list.Contains(column)) return;
            list.Add(column);
            column.View = view;
            view.OnColumnAdded(column);
        }

        public void AddRange(GridColumn[] columns)
        {
            view.BeginUpdate();
            try
            {
                foreach (GridColumn column in columns) Add(column);
            }
            finally
            {
                view.EndUpdate();
            }
        }

        public void Remove(GridColumn column)
        {
            if (!list.Remove(column)) return;
            column.View = null;
            view.OnColumnsChanged();
        }

        public void RemoveAt(int index)
        {
            Remove(list[index]);
        }

        public void Clear()
        {
            foreach (GridColumn column in list) column.View = null;
            list.Clear();
            view.OnColumnsChanged();
        }

        public bool Contains(GridColumn column)
        {
            return list.Contains(column);
        }

        public int IndexOf(GridColumn column)
        {
            return list.IndexOf(column);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }

        // The visible columns in their visible order.
        internal IEnumerable<GridColumn> VisibleColumns()
        {
            return list.Where(c => c.VisibleIndex >= 0).OrderBy(c => c.VisibleIndex).ToList();
        }
    }
}
