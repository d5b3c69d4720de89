// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListMultiSelection, the selected nodes of a
// tree list (the focused node, plus those Ctrl+clicked or selected by code when MultiSelect is on); selected nodes are
// highlighted in the tree.
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class TreeListMultiSelection : IEnumerable
    {
        private readonly List<TreeListNode> nodes = new List<TreeListNode>();
        private readonly TreeList treeList;

        internal TreeListMultiSelection(TreeList treeList)
        {
            this.treeList = treeList;
        }

        public int Count
        {
            get { return nodes.Count; }
        }

        public TreeListNode this[int index]
        {
            get { return nodes[index]; }
        }

        public void Add(TreeListNode node)
        {
            if (node == null || nodes.Contains(node)) return;
            if (!treeList.OptionsSelection.MultiSelect) Clear();
            nodes.Add(node);
            Show(node, true);
        }

        public void Remove(TreeListNode node)
        {
            if (nodes.Remove(node)) Show(node, false);
        }

        public void Clear()
        {
            foreach (TreeListNode node in nodes.ToArray()) Remove(node);
        }

        public bool Contains(TreeListNode node)
        {
            return nodes.Contains(node);
        }

        public IEnumerator GetEnumerator()
        {
            return nodes.ToArray().GetEnumerator();
        }

        // Marks the node (other than the focused one, which the tree highlights itself).
        private static void Show(TreeListNode node, bool selected)
        {
            node.BackColor = selected ? SystemColors.GradientInactiveCaption : Color.Empty;
        }
    }
}
