// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.ViewInfo.TreeListViewInfo, the rows a tree list
// shows: one RowInfo per visible (expanded-into) node, with its bounds in the tree and one indent element per level
// (1 where a line runs down past the row, 2 where the row's own branch joins, 0 for empty space).
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.ViewInfo
{
    public class TreeListViewInfo
    {
        private readonly TreeList treeList;
        private readonly RowsInfo rowsInfo = new RowsInfo();

        public TreeListViewInfo(TreeList treeList)
        {
            this.treeList = treeList;
        }

        public TreeList TreeList
        {
            get { return treeList; }
        }

        public RowsInfo RowsInfo
        {
            get
            {
                CalcRowsInfo();
                return rowsInfo;
            }
        }

        internal void CalcRowsInfo()
        {
            rowsInfo.Clear();
            ArrayList list = new ArrayList();
            int index = 0;
            for (TreeNode node = treeList.TopNode == null ? null : FirstShown(); node != null; node = node.NextVisibleNode)
            {
                TreeListNode listNode = node as TreeListNode;
                if (listNode == null) continue;
                RowInfo ri = new RowInfo(listNode, index++);
                CalcRowInfo(ri, list);
                rowsInfo.Add(ri);
            }
        }

        private TreeNode FirstShown()
        {
            return treeList.BaseNodes.Count > 0 ? treeList.BaseNodes[0] : null;
        }

        protected virtual void CalcRowInfo(RowInfo ri, ArrayList viewInfoList)
        {
            ri.Bounds = ri.Node.Bounds;
            int stateWidth = treeList.StateImageListCore == null ? 0 : treeList.StateImageListCore.ImageSize.Width;
            ri.StateImageBounds = new System.Drawing.Rectangle(ri.Bounds.X - stateWidth - (treeList.ImageList == null ? 0 : treeList.ImageList.ImageSize.Width + 3), ri.Bounds.Y, stateWidth, ri.Bounds.Height);
            CalcRowIndentItems(ri);
            viewInfoList.Add(ri);
        }

        protected virtual void CalcRowIndentItems(RowInfo ri)
        {
            ArrayList items = ri.IndentInfo.IndentItems;
            items.Clear();
            List<int> levels = new List<int>();
            for (TreeListNode node = ri.Node.ParentNode; node != null; node = node.ParentNode) levels.Insert(0, node.NextNode != null ? 1 : 0);
            items.AddRange(levels);
            items.Add(2);
        }
    }
}
