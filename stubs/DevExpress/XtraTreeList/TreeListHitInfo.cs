// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListHitInfo, what a point of a tree list lies
// over (a node's text, button, images, or empty space).
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class TreeListHitInfo
    {
        public TreeListNode Node { get; internal set; }
        public TreeListColumn Column { get; internal set; }
        public HitInfoType HitInfoType { get; internal set; }

        public bool InRow
        {
            get { return Node != null; }
        }

        public bool InRowCell
        {
            get { return HitInfoType == HitInfoType.Cell; }
        }
    }
}
