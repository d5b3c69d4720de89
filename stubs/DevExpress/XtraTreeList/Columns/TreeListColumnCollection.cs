// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Columns.TreeListColumnCollection, a tree list's
// columns; a string finds a column by field name, then by name.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumnCollection : IEnumerable
    {
        private readonly List<TreeListColumn> list = new List<TreeListColumn>();
        private readonly TreeList treeList;

        internal TreeListColumnCollection(TreeList treeList)
        {
            this.treeList = treeList;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public TreeListColumn this[int index]
        {
            get { return list[index]; }
        }

        public TreeListColumn this[string fieldName]
        {
            get { return ColumnByFieldName(fieldName) ?? ColumnByName(fieldName); }
        }

        public TreeListColumn ColumnByFieldName(string fieldName)
        {
            return fieldName == null ? null : list.Find(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        }

        public TreeListColumn ColumnByName(string name)
        {
            return name == null ? null : list.Find(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public TreeListColumn Add()
        {
            TreeListColumn column = new TreeListColumn();
            Add(column);
            return column;
        }

        public void Add(TreeListColumn column)
        {
            if (column == null || list.Contains(column)) return;
            list.Add(column);
            column.TreeList = treeList;
            if (column.VisibleIndex >= 0) SetVisibleIndex(column, column.VisibleIndex);
            else treeList.OnColumnsChanged();
        }

        // A new column for the field, shown after the visible ones.
        public TreeListColumn AddVisible(string fieldName)
        {
            TreeListColumn column = new TreeListColumn { FieldName = fieldName, Caption = fieldName, VisibleIndex = int.MaxValue };
            Add(column);
            return column;
        }

        public void AddRange(TreeListColumn[] columns)
        {
            foreach (TreeListColumn column in columns) Add(column);
        }

        public void Remove(TreeListColumn column)
        {
            if (!list.Remove(column)) return;
            column.TreeList = null;
            treeList.OnColumnsChanged();
        }

        public void Clear()
        {
            foreach (TreeListColumn column in list) column.TreeList = null;
            list.Clear();
            treeList.OnColumnsChanged();
        }

        public bool Contains(TreeListColumn column)
        {
            return list.Contains(column);
        }

        public int IndexOf(TreeListColumn column)
        {
            return list.IndexOf(column);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }

        internal IEnumerable<TreeListColumn> VisibleColumns()
        {
            return list.Where(c => c.VisibleIndex >= 0).OrderBy(c => c.VisibleIndex).ToList();
        }

        // Moves a column among the visible ones (-1 hides it) and renumbers them.
        internal void SetVisibleIndex(TreeListColumn column, int index)
        {
            List<TreeListColumn> visible = VisibleColumns().Where(c => c != column).ToList();
            if (index >= 0) visible.Insert(Math.Min(index, visible.Count), column);
            else column.SetVisibleIndexCore(-1);
            for (int i = 0; i < visible.Count; i++) visible[i].SetVisibleIndexCore(i);
            treeList.OnColumnsChanged();
        }
    }
}
