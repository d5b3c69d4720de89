// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridLevelNode, a detail level of a grid: the view
// shown for a relation of the master rows (remembered; detail rows are not shown).
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public class GridLevelNode
    {
        private readonly GridLevelNodeCollection nodes = new GridLevelNodeCollection();

        public string RelationName { get; set; }

        public GridLevelNodeCollection Nodes
        {
            get { return nodes; }
        }
    }
}
