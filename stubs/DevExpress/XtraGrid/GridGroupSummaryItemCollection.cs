// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridGroupSummaryItemCollection, a view's group
// summaries (remembered; the grid shows no group rows).
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraGrid
{
    public class GridGroupSummaryItemCollection : IEnumerable
    {
        private readonly List<GridGroupSummaryItem> items = new List<GridGroupSummaryItem>();

        public int Count
        {
            get { return items.Count; }
        }

        public GridGroupSummaryItem this[int index]
        {
            get { return items[index]; }
        }

        public GridGroupSummaryItem Add()
        {
            GridGroupSummaryItem item = new GridGroupSummaryItem();
            items.Add(item);
            return item;
        }

        public void Add(GridGroupSummaryItem item)
        {
            items.Add(item);
        }

        public void Clear()
        {
            items.Clear();
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }
}
