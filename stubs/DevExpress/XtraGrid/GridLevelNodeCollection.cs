// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridLevelNodeCollection.
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraGrid
{
    public class GridLevelNodeCollection : IEnumerable
    {
        private readonly List<GridLevelNode> nodes = new List<GridLevelNode>();

        public int Count
        {
            get { return nodes.Count; }
        }

        public GridLevelNode this[int index]
        {
            get { return nodes[index]; }
        }

        public void Add(GridLevelNode node)
        {
            nodes.Add(node);
        }

        public void AddRange(GridLevelNode[] items)
        {
            nodes.AddRange(items);
        }

        public IEnumerator GetEnumerator()
        {
            return nodes.GetEnumerator();
        }
    }
}
