// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.ViewInfo.RowsInfo, the rows a tree list shows,
// by position or by node.
using System.Collections;
using System.Collections.Generic;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.ViewInfo
{
    public class RowsInfo : IEnumerable
    {
        private readonly List<RowInfo> rows = new List<RowInfo>();

        internal RowsInfo()
        {
        }

        public int Count
        {
            get { return rows.Count; }
        }

        public RowInfo this[int index]
        {
            get { return rows[index]; }
        }

        // The row showing a node, or null when it is not shown.
        public RowInfo this[TreeListNode node]
        {
            get { return rows.Find(r => r.Node == node); }
        }

        internal void Clear()
        {
            rows.Clear();
        }

        internal void Add(RowInfo row)
        {
            rows.Add(row);
        }

        public IEnumerator GetEnumerator()
        {
            return rows.GetEnumerator();
        }
    }
}
