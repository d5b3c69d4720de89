// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Nodes.TreeListNodes, the child nodes of a tree
// list or of a node. It keeps every node; the visible ones stand, in order, in the TreeView's own node collection.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraTreeList.Nodes
{
    /// <summary>
    /// Adding a node sets its owning tree and parent and appends it to the full list. It enters the
    /// TreeView collection only if it is visible. Its text and its parent's placeholder are then
    /// refreshed, and the tree's FilterNode handlers judge it. ShowVisible later reorders that
    /// collection to match the list. All walks nodes depth-first, parent before children, over
    /// copies of each level, so nodes can be deleted during the walk.
    /// </summary>
    public class TreeListNodes : IEnumerable
    {
        private readonly List<TreeListNode> list = new List<TreeListNode>();
        private readonly TreeList treeList;
        private readonly TreeListNode parent;

        internal TreeListNodes(TreeList treeList, TreeListNode parent)
        {
            this.treeList = treeList;
            this.parent = parent;
        }

        internal TreeListNode OwnerParent
        {
            get { return parent; }
        }

        public TreeList TreeList
        {
            get { return treeList ?? (parent == null ? null : parent.OwnerTreeList); }
        }

        public int Count
        {
            get { return list.Count; }
        }

        public TreeListNode this[int index]
        {
            get { return list[index]; }
        }

        public TreeListNode FirstNode
        {
            get { return list.Count > 0 ? list[0] : null; }
        }

        public TreeListNode LastNode
        {
            get { return list.Count > 0 ? list[list.Count - 1] : null; }
        }

        public int IndexOf(TreeListNode node)
        {
            return list.IndexOf(node);
        }

        public bool Contains(TreeListNode node)
        {
            return list.Contains(node);
        }

        // Adds a node holding the given column values.
        public TreeListNode Add(object[] nodeData)
        {
            TreeList owner = TreeList;
            TreeListNode node = owner != null ? owner.CreateNodeFor() : new TreeListNode();
            node.SetValues(nodeData);
            Add(node);
            return node;
        }

        internal void Add(TreeListNode node)
        {
            node.OwnerTreeList = TreeList;
            node.ParentNodeCore = parent;
            list.Add(node);
            if (node.Visible) Mirror.Add(node);
            node.ShowText();
            if (parent != null) parent.UpdatePlaceholder();
            if (node.OwnerTreeList != null) node.OwnerTreeList.OnNodeAdded(node);
        }

        public void Remove(TreeListNode node)
        {
            if (!list.Remove(node)) return;
            if (node.TreeView != null || node.Parent != null) node.Remove();
            node.ParentNodeCore = null;
            if (parent != null) parent.UpdatePlaceholder();
        }

        public void RemoveAt(int index)
        {
            Remove(list[index]);
        }

        public void Clear()
        {
            foreach (TreeListNode node in list.ToArray()) Remove(node);
        }

        public IEnumerator GetEnumerator()
        {
            return list.ToList().GetEnumerator();
        }

        // Puts the visible nodes, in order, into the TreeView's collection and takes the hidden ones out.
        internal void ShowVisible()
        {
            TreeNodeCollection mirror = Mirror;
            TreeListNode[] shown = list.Where(n => n.Visible).ToArray();
            foreach (TreeNode node in mirror.Cast<TreeNode>().ToArray())
            {
                TreeListNode listNode = node as TreeListNode;
                if (listNode != null && !shown.Contains(listNode)) node.Remove();
            }
            for (int i = 0; i < shown.Length; i++)
            {
                TreeListNode node = shown[i];
                int at = mirror.IndexOf(node);
                if (at == i) continue;
                if (at >= 0) node.Remove();
                mirror.Insert(Math.Min(i, mirror.Count), node);
            }
        }

        private TreeNodeCollection Mirror
        {
            get
            {
                if (parent != null) return parent.BaseNodes;
                return treeList.BaseNodes;
            }
        }

        internal IEnumerable<TreeListNode> All()
        {
            foreach (TreeListNode node in list.ToArray())
            {
                yield return node;
                foreach (TreeListNode child in node.Nodes.All()) yield return child;
            }
        }
    }
}
