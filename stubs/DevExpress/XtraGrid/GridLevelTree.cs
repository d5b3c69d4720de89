// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridLevelTree, the detail levels of a grid (remembered).
namespace DevExpress.XtraGrid
{
    public class GridLevelTree
    {
        private readonly GridLevelNodeCollection nodes = new GridLevelNodeCollection();

        public GridLevelNodeCollection Nodes
        {
            get { return nodes; }
        }
    }
}
