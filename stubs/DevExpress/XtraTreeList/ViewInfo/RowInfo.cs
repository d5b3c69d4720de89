// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.ViewInfo.RowInfo, what a tree list row shows: its
// node, its place among the visible rows, its bounds in the tree and its indent elements.
using System.Drawing;
using DevExpress.Utils.Drawing;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.ViewInfo
{
    public class RowInfo : GraphicsInfoArgs
    {
        private readonly IndentInfo indentInfo = new IndentInfo();

        internal RowInfo(TreeListNode node, int visibleIndex)
        {
            Node = node;
            VisibleIndex = visibleIndex;
        }

        public TreeListNode Node { get; private set; }
        public int VisibleIndex { get; private set; }
        // Where the node's state image is drawn (left of its image and text).
        public Rectangle StateImageBounds { get; internal set; }

        public IndentInfo IndentInfo
        {
            get { return indentInfo; }
        }
    }
}
