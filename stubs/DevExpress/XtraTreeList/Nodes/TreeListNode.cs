// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Nodes.TreeListNode, a node of a tree list. It is
// a real TreeNode of the tree list's TreeView: it holds one value per column (or reads its data row's fields), shows the
// visible columns' text, and its tag, images, expansion and visibility show in the tree.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Columns;

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNode : TreeNode
    {
        private readonly TreeListNodes nodes;
        private readonly Dictionary<object, object> values = new Dictionary<object, object>();
        private bool visible = true;
        private bool hasChildren;
        private TreeNode placeholder;

        public TreeListNode()
        {
            nodes = new TreeListNodes(null, this);
        }

        internal TreeListNode(TreeList treeList, int id) : this()
        {
            OwnerTreeList = treeList;
            Id = id;
        }

        // The tree list the node belongs to (also before it is shown).
        internal TreeList OwnerTreeList { get; set; }

        // The data row the node stands for in a tree list bound to a table.
        internal object DataItem { get; set; }

        public TreeList TreeList
        {
            get { return OwnerTreeList; }
        }

        public int Id { get; internal set; }

        public new TreeListNodes Nodes
        {
            get { return nodes; }
        }

        public TreeListNode ParentNode
        {
            get { return ParentNodeCore; }
        }

        internal TreeListNode ParentNodeCore { get; set; }

        public TreeListNode RootNode
        {
            get
            {
                TreeListNode node = this;
                while (node.ParentNodeCore != null) node = node.ParentNodeCore;
                return node;
            }
        }

        public new int Level
        {
            get
            {
                int level = 0;
                for (TreeListNode node = ParentNodeCore; node != null; node = node.ParentNodeCore) level++;
                return level;
            }
        }

        // The collection holding this node.
        internal TreeListNodes Owner
        {
            get { return ParentNodeCore != null ? ParentNodeCore.Nodes : OwnerTreeList == null ? null : OwnerTreeList.Nodes; }
        }

        public new TreeListNode FirstNode
        {
            get { return nodes.Count > 0 ? nodes[0] : null; }
        }

        public new TreeListNode LastNode
        {
            get { return nodes.Count > 0 ? nodes[nodes.Count - 1] : null; }
        }

        public new TreeListNode PrevNode
        {
            get
            {
                TreeListNodes owner = Owner;
                int index = owner == null ? -1 : owner.IndexOf(this);
                return index > 0 ? owner[index - 1] : null;
            }
        }

        // True when the node shows an expand button (set it to load children when the node expands).
        public bool HasChildren
        {
            get { return nodes.Count > 0 || hasChildren; }
            set
            {
                hasChildren = value;
                UpdatePlaceholder();
            }
        }

        public bool Expanded
        {
            get { return IsExpanded; }
            set
            {
                if (value) Expand();
                else Collapse();
            }
        }

        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible == value) return;
                visible = value;
                TreeListNodes owner = Owner;
                if (owner != null) owner.ShowVisible();
            }
        }

        public bool Selected
        {
            get { return OwnerTreeList != null && OwnerTreeList.Selection.Contains(this); }
            set
            {
                if (OwnerTreeList == null) return;
                if (value) OwnerTreeList.Selection.Add(this);
                else OwnerTreeList.Selection.Remove(this);
            }
        }

        // The tree list draws no state picture for an index its list does not hold (yet); the
        // WinForms tree would fail on it, so it gets the index only while the list has it.
        private int stateImageIndex = -1;

        public new int StateImageIndex
        {
            get { return stateImageIndex; }
            set { stateImageIndex = value; ShowStateImage(); }
        }

        internal void ShowStateImage()
        {
            ImageList list = TreeView?.StateImageList;
            base.StateImageIndex = list != null && stateImageIndex >= list.Images.Count ? -1 : stateImageIndex;
        }

        internal int SelectImageIndex
        {
            get { return SelectedImageIndex; }
            set { SelectedImageIndex = value; }
        }

        // ---- values ----

        public object this[object columnId]
        {
            get { return GetValue(columnId); }
            set { SetValue(columnId, value); }
        }

        public object GetValue(object columnId)
        {
            TreeListColumn column = ColumnOf(columnId);
            string field = column != null ? column.FieldName : columnId as string;
            DataRow row = Row;
            if (row != null && !string.IsNullOrEmpty(field) && row.Table.Columns.Contains(field)) return row[field];
            object key = column != null ? (object)column : columnId;
            object value;
            if (key != null && values.TryGetValue(key, out value)) return value;
            return null;
        }

        public void SetValue(object columnId, object value)
        {
            TreeListColumn column = ColumnOf(columnId);
            string field = column != null ? column.FieldName : columnId as string;
            DataRow row = Row;
            if (row != null && !string.IsNullOrEmpty(field) && row.Table.Columns.Contains(field)) row[field] = value ?? DBNull.Value;
            else if (column != null) values[column] = value;
            else if (columnId != null) values[columnId] = value;
            ShowText();
            if (OwnerTreeList != null) OwnerTreeList.RaiseCellValueChanged(this, column, value);
        }

        public string GetDisplayText(object columnId)
        {
            TreeListColumn column = ColumnOf(columnId);
            object value = GetValue(columnId);
            if (column != null) return column.DisplayTextOf(value);
            return value == null || value is DBNull ? string.Empty : value.ToString();
        }

        private DataRow Row
        {
            get
            {
                DataRowView view = DataItem as DataRowView;
                return view != null ? view.Row : DataItem as DataRow;
            }
        }

        // A column given by itself, by index or by field name.
        private TreeListColumn ColumnOf(object columnId)
        {
            TreeListColumn column = columnId as TreeListColumn;
            if (column != null || OwnerTreeList == null) return column;
            if (columnId is int)
            {
                int index = (int)columnId;
                return index >= 0 && index < OwnerTreeList.Columns.Count ? OwnerTreeList.Columns[index] : null;
            }
            string name = columnId as string;
            return name == null ? null : OwnerTreeList.Columns.ColumnByFieldName(name) ?? OwnerTreeList.Columns.ColumnByName(name);
        }

        // Puts the values of an array on the columns in order.
        internal void SetValues(object[] data)
        {
            if (data == null || OwnerTreeList == null) return;
            for (int i = 0; i < data.Length && i < OwnerTreeList.Columns.Count; i++) values[OwnerTreeList.Columns[i]] = data[i];
        }

        // The node's text in the tree: its visible columns' texts.
        internal void ShowText()
        {
            if (OwnerTreeList == null) return;
            string text = string.Join("   ", OwnerTreeList.Columns.VisibleColumns().Select(c => GetDisplayText(c)));
            if (Text != text) Text = text;
        }

        // A node with children to come (HasChildren set, none added yet) gets a hidden child so the tree shows its button.
        internal void UpdatePlaceholder()
        {
            bool wanted = hasChildren && nodes.Count == 0;
            if (wanted && placeholder == null)
            {
                placeholder = new TreeNode();
                base.Nodes.Add(placeholder);
            }
            else if (!wanted && placeholder != null)
            {
                placeholder.Remove();
                placeholder = null;
            }
        }

        internal TreeNodeCollection BaseNodes
        {
            get { return base.Nodes; }
        }

        public void ExpandAll(bool recursive)
        {
            ExpandAll();
        }

        public override string ToString()
        {
            return Text;
        }
    }
}
