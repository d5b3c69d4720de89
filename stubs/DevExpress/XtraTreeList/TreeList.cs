// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeList, a tree of nodes with column values. It
// is a real TreeView: its nodes (added by code, or built from a bound table by key and parent fields, following its rows)
// hold values per column and show the visible columns' text, images; focusing, expanding, collapsing and
// editing a node in the tree (Enter, F2, a click on the focused node) raise the tree list's events; it takes drops.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;
using DevExpress.XtraTreeList.ViewInfo;

namespace DevExpress.XtraTreeList
{
    /// <summary>
    /// The option objects call ApplyOptions whenever a setting changes, and it copies what it can
    /// onto the TreeView's own properties. Setting DataSource or a key field rebuilds all nodes in
    /// two passes. The first pass makes a node per row and indexes the first node for each key. The
    /// second places each node under that indexed node, or at the root when none matches or the row
    /// names itself. A bound IBindingList then keeps the nodes in step. A loading counter defers
    /// rebuilds until EndInit and silences CellValueChanged.
    /// </summary>
    public class TreeList : TreeView, ISupportInitialize
    {
        private readonly TreeListNodes nodes;
        private readonly TreeListColumnCollection columns;
        private readonly TreeListOptionsView optionsView;
        private readonly TreeListOptionsBehavior optionsBehavior;
        private readonly TreeListOptionsSelection optionsSelection = new TreeListOptionsSelection();
        private readonly TreeListOptionsMenu optionsMenu = new TreeListOptionsMenu();
        private readonly TreeListOptionsFind optionsFind = new TreeListOptionsFind();
        private readonly TreeListOptionsDragAndDrop optionsDragAndDrop;
        private readonly TreeListAppearanceCollection appearance;
        private readonly TreeListMultiSelection selection;
        private TreeListViewInfo viewInfo;
        private object dataSource;
        private object selectImageList;
        private object stateImageList;
        private TreeListColumn focusedColumn;
        private int nextId;
        private int loading;
        private bool findPanelVisible;
        private TreeListNode lastFocused;
        private IBindingList boundList;
        private bool raisingCellValueChanged;
        private string keyFieldName = "ID";
        private string parentFieldName = "ParentID";
        private string imageIndexFieldName;
        private TreeNode pressedNode;
        private Point pressedAt;
        private bool clickFocused;

        public TreeList()
        {
            nodes = new TreeListNodes(this, null);
            columns = new TreeListColumnCollection(this);
            optionsView = new TreeListOptionsView(ApplyOptions);
            optionsBehavior = new TreeListOptionsBehavior(ApplyOptions);
            optionsDragAndDrop = new TreeListOptionsDragAndDrop(ApplyOptions);
            appearance = new TreeListAppearanceCollection(ApplyOptions);
            selection = new TreeListMultiSelection(this);
            HideSelection = false;
            FullRowSelect = true;
            ApplyOptions();
        }

        public new event BeforeExpandEventHandler BeforeExpand;
        public new event NodeEventHandler AfterExpand;
        public new event BeforeCollapseEventHandler BeforeCollapse;
        public new event NodeEventHandler AfterCollapse;
        public event FocusedNodeChangedEventHandler FocusedNodeChanged;
        public event BeforeFocusNodeEventHandler BeforeFocusNode;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event FilterNodeEventHandler FilterNode;
        private CustomDrawNodeCellEventHandler customDrawNodeCell;

        // While a handler draws node cells, the tree lets it draw each node's text.
        public event CustomDrawNodeCellEventHandler CustomDrawNodeCell
        {
            add
            {
                customDrawNodeCell += value;
                DrawMode = TreeViewDrawMode.OwnerDrawText;
            }
            remove
            {
                customDrawNodeCell -= value;
                if (customDrawNodeCell == null) DrawMode = TreeViewDrawMode.Normal;
            }
        }

        // ---- nodes ----

        public new TreeListNodes Nodes
        {
            get { return nodes; }
        }

        internal TreeNodeCollection BaseNodes
        {
            get { return base.Nodes; }
        }

        internal TreeListNode CreateNodeFor()
        {
            return new TreeListNode(this, nextId++);
        }

        // Adds a node holding the given column values (an array in column order) under a parent (null for a root).
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode)
        {
            return AppendNode(nodeData, parentNode, null);
        }

        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode, object tag)
        {
            TreeListNode node = CreateNodeFor();
            node.Tag = tag;
            object[] values = nodeData as object[];
            if (values != null) node.SetValues(values);
            else if (nodeData is DataRow || nodeData is DataRowView) node.DataItem = nodeData;
            (parentNode == null ? nodes : parentNode.Nodes).Add(node);
            return node;
        }

        public TreeListNode AppendNode(object nodeData, int parentNodeId)
        {
            return AppendNode(nodeData, FindNodeByID(parentNodeId));
        }

        // Adds a node under the node with the given id (-1 for a root), with its images.
        public TreeListNode AppendNode(object nodeData, int parentNodeId, int imageIndex, int selectImageIndex, int stateImageIndex)
        {
            TreeListNode node = AppendNode(nodeData, parentNodeId);
            node.ImageIndex = imageIndex;
            node.SelectImageIndex = selectImageIndex;
            node.StateImageIndex = stateImageIndex;
            return node;
        }

        public void DeleteNode(TreeListNode node)
        {
            if (node == null) return;
            TreeListNodes owner = node.Owner;
            selection.Remove(node);
            if (owner != null) owner.Remove(node);
        }

        public TreeListNode FindNodeByFieldValue(string fieldName, object value)
        {
            foreach (TreeListNode node in nodes.All())
            {
                if (SameValue(node.GetValue(fieldName), value)) return node;
            }
            return null;
        }

        internal TreeListNode FindNodeByID(int id)
        {
            return nodes.All().FirstOrDefault(n => n.Id == id);
        }

        private static bool SameValue(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            if (a.Equals(b)) return true;
            try
            {
                return a.Equals(Convert.ChangeType(b, a.GetType()));
            }
            catch (Exception)
            {
                return string.Equals(a.ToString(), b.ToString());
            }
        }

        public int GetVisibleIndexByNode(TreeListNode node)
        {
            int index = 0;
            for (TreeNode shown = base.Nodes.Count > 0 ? base.Nodes[0] : null; shown != null; shown = shown.NextVisibleNode, index++)
            {
                if (shown == node) return index;
            }
            return -1;
        }

        public void BeginUnboundLoad()
        {
            loading++;
            BeginUpdate();
        }

        public void EndUnboundLoad()
        {
            if (loading > 0) loading--;
            EndUpdate();
        }

        public void ExpandAll(bool recursive)
        {
            ExpandAll();
        }

        // The tree filters its nodes as they come: FilterNode lets a handler decide a new node's visibility.
        internal void OnNodeAdded(TreeListNode node)
        {
            FilterNode?.Invoke(this, new FilterNodeEventArgs(node));
        }

        // ---- focus and selection ----

        public TreeListNode FocusedNode
        {
            get { return SelectedNode as TreeListNode; }
            set { SetFocusedNode(value); }
        }

        public void SetFocusedNode(TreeListNode node)
        {
            if (node != null)
            {
                for (TreeListNode parent = node.ParentNode; parent != null; parent = parent.ParentNode) if (!parent.IsExpanded) parent.Expand();
            }
            SelectedNode = node;
            // Told at once, as the tree list does: a tree view with no window yet tells the selection only when its
            // window is made, when the caller's state (a "filling" flag) has moved on.
            ShowFocusChange(SelectedNode as TreeListNode);
        }

        /// <summary>Starts editing the focused node's text in place (an editable tree with one visible column).</summary>
        public void ShowEditor()
        {
            if (FocusedNode == null || !optionsBehavior.Editable) return;
            FocusedNode.BeginEdit();
        }

        // A column the user may edit in place.
        private static bool CanEdit(TreeListColumn column)
        {
            return column != null && column.OptionsColumn.AllowEdit && !column.OptionsColumn.ReadOnly;
        }

        // Enter or F2 opens the editor on the focused node's cell (of an editable column), as the tree list's in-place editing does.
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || (e.KeyData != Keys.Enter && e.KeyData != Keys.F2) || !LabelEdit) return;
            ShowEditor();
            e.Handled = true;
        }

        public TreeListColumn FocusedColumn
        {
            get { return focusedColumn ?? columns.VisibleColumns().FirstOrDefault(); }
            set { focusedColumn = value; }
        }

        public object FocusedValue
        {
            get { return FocusedNode == null ? null : FocusedNode.GetValue(FocusedColumn); }
        }

        public object GetFocusedRowCellValue(object columnId)
        {
            return FocusedNode == null ? null : FocusedNode.GetValue(columnId);
        }

        public TreeListMultiSelection Selection
        {
            get { return selection; }
        }

        public void SelectNode(TreeListNode node)
        {
            selection.Add(node);
        }

        // Focuses the next visible node.
        public bool MoveNext()
        {
            TreeNode next = SelectedNode == null ? (base.Nodes.Count > 0 ? base.Nodes[0] : null) : SelectedNode.NextVisibleNode;
            if (next == null) return false;
            SelectedNode = next;
            return true;
        }

        public void InvalidateNode(TreeListNode node)
        {
            if (node == null) return;
            node.ShowText();
            if (IsHandleCreated) Invalidate(node.Bounds);
        }

        // ---- columns and data ----

        public TreeListColumnCollection Columns
        {
            get { return columns; }
        }

        internal void OnColumnsChanged()
        {
            foreach (TreeListNode node in nodes.All()) node.ShowText();
        }

        public void PopulateColumns()
        {
            columns.Clear();
            IList list = dataSource == null ? null : ListBindingHelper.GetList(dataSource) as IList;
            if (list == null) return;
            foreach (PropertyDescriptor property in ListBindingHelper.GetListItemProperties(list))
            {
                if (property.Name == KeyFieldName || property.Name == ParentFieldName || property.Name == ImageIndexFieldName) continue;
                columns.Add(new TreeListColumn { FieldName = property.Name, VisibleIndex = int.MaxValue });
            }
        }

        // The key, parent and image fields of a bound table; changing one builds the nodes again.
        public string KeyFieldName
        {
            get { return keyFieldName; }
            set { keyFieldName = value; if (loading == 0 && dataSource != null) BuildFromData(); }
        }

        public string ParentFieldName
        {
            get { return parentFieldName; }
            set { parentFieldName = value; if (loading == 0 && dataSource != null) BuildFromData(); }
        }

        public string ImageIndexFieldName
        {
            get { return imageIndexFieldName; }
            set { imageIndexFieldName = value; if (loading == 0 && dataSource != null) BuildFromData(); }
        }

        // A table (or list of rows) whose rows become nodes: a row is the child of the row whose key is its parent value.
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                if (loading == 0) BuildFromData();
            }
        }

        public void RefreshDataSource()
        {
            BuildFromData();
        }

        private void BuildFromData()
        {
            IList list = dataSource == null ? null : ListBindingHelper.GetList(dataSource) as IList;
            if (boundList != null) boundList.ListChanged -= DataListChanged;
            boundList = list as IBindingList;
            if (boundList != null) boundList.ListChanged += DataListChanged;
            BeginUpdate();
            try
            {
                selection.Clear();
                nodes.Clear();
                if (list == null) return;
                if (columns.Count == 0) PopulateColumns();
                PropertyDescriptorCollection properties = ListBindingHelper.GetListItemProperties(list);
                PropertyDescriptor key = properties.Find(KeyFieldName ?? string.Empty, true);
                PropertyDescriptor parent = properties.Find(ParentFieldName ?? string.Empty, true);
                PropertyDescriptor image = properties.Find(ImageIndexFieldName ?? string.Empty, true);
                var made = new System.Collections.Generic.List<Tuple<TreeListNode, object, object>>();
                var byKey = new System.Collections.Generic.Dictionary<object, TreeListNode>();
                foreach (object item in list)
                {
                    TreeListNode node = NodeOf(item, image);
                    object keyValue = key == null ? null : key.GetValue(item);
                    object parentValue = parent == null ? null : parent.GetValue(item);
                    if (keyValue != null && !(keyValue is DBNull) && !byKey.ContainsKey(keyValue)) byKey[keyValue] = node;
                    made.Add(Tuple.Create(node, keyValue, parentValue));
                }
                foreach (var entry in made)
                {
                    TreeListNode parentNode;
                    if (entry.Item3 != null && !(entry.Item3 is DBNull) && byKey.TryGetValue(entry.Item3, out parentNode) && parentNode != entry.Item1)
                        parentNode.Nodes.Add(entry.Item1);
                    else nodes.Add(entry.Item1);
                }
            }
            finally
            {
                EndUpdate();
            }
            if (base.Nodes.Count > 0) SelectedNode = base.Nodes[0];
        }

        private TreeListNode NodeOf(object item, PropertyDescriptor image)
        {
            TreeListNode node = CreateNodeFor();
            node.DataItem = item;
            if (image != null)
            {
                object index = image.GetValue(item);
                if (index != null && !(index is DBNull)) node.ImageIndex = node.SelectedImageIndex = Convert.ToInt32(index);
            }
            return node;
        }

        // The nodes follow the bound rows: an added row gets a node under its parent's, a deleted row's node goes, a
        // changed row shows its values.
        private void DataListChanged(object sender, ListChangedEventArgs e)
        {
            IList list = (IList)sender;
            switch (e.ListChangedType)
            {
                case ListChangedType.ItemAdded:
                    object item = list[e.NewIndex];
                    if (nodes.All().Any(n => SameItem(n.DataItem, item))) return;
                    PropertyDescriptorCollection properties = ListBindingHelper.GetListItemProperties(list);
                    TreeListNode node = NodeOf(item, properties.Find(ImageIndexFieldName ?? string.Empty, true));
                    PropertyDescriptor parent = properties.Find(ParentFieldName ?? string.Empty, true);
                    object parentValue = parent == null ? null : parent.GetValue(item);
                    TreeListNode parentNode = parentValue == null || parentValue is DBNull ? null : FindNodeByFieldValue(KeyFieldName, parentValue);
                    (parentNode == null ? nodes : parentNode.Nodes).Add(node);
                    break;
                case ListChangedType.ItemDeleted:
                    foreach (TreeListNode gone in nodes.All().Where(n => n.DataItem != null && !list.Cast<object>().Any(i => SameItem(n.DataItem, i))).ToArray()) DeleteNode(gone);
                    break;
                case ListChangedType.ItemChanged:
                    foreach (TreeListNode shown in nodes.All().Where(n => SameItem(n.DataItem, list[e.NewIndex]))) shown.ShowText();
                    break;
                case ListChangedType.Reset:
                    BuildFromData();
                    break;
            }
        }

        private static bool SameItem(object a, object b)
        {
            return a != null && (a == b || RowOf(a) != null && RowOf(a) == RowOf(b));
        }

        private static DataRow RowOf(object item)
        {
            DataRowView view = item as DataRowView;
            return view != null ? view.Row : item as DataRow;
        }

        // ---- options and looks ----

        public TreeListOptionsView OptionsView
        {
            get { return optionsView; }
        }

        public TreeListOptionsBehavior OptionsBehavior
        {
            get { return optionsBehavior; }
        }

        public TreeListOptionsSelection OptionsSelection
        {
            get { return optionsSelection; }
        }

        public TreeListOptionsMenu OptionsMenu
        {
            get { return optionsMenu; }
        }

        public TreeListOptionsFind OptionsFind
        {
            get { return optionsFind; }
        }

        public TreeListOptionsDragAndDrop OptionsDragAndDrop
        {
            get { return optionsDragAndDrop; }
        }

        public TreeListAppearanceCollection Appearance
        {
            get { return appearance; }
        }

        /// <summary>
        /// These four are only stored, and nothing here reads them, whereas DevExpress draws its
        /// border by BorderStyle and shows tooltips through the ToolTipController.
        /// </summary>
        public bool BestFitVisibleOnly { get; set; }
        public Rectangle CustomizationFormBounds { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public ToolTipController ToolTipController { get; set; }

        // The node images: an ImageList, or an image collection whose images are put in one.
        public object SelectImageList
        {
            get { return selectImageList; }
            set
            {
                if (selectImageList is ImageCollection old) old.Changed -= SelectImagesChanged;
                selectImageList = value;
                if (value is ImageCollection images) images.Changed += SelectImagesChanged;
                ImageList = AsImageList(value);
            }
        }

        // An image collection that gets images later (icons added as nodes need them) is copied again.
        private void SelectImagesChanged(object sender, EventArgs e)
        {
            ImageList = AsImageList(selectImageList);
        }

        public new object StateImageList
        {
            get { return stateImageList; }
            set
            {
                if (stateImageList is ImageCollection old) old.Changed -= StateImagesChanged;
                if (stateImageList is ImageList oldList) oldList.Disposed -= StateImagesChanged;
                stateImageList = value;
                if (value is ImageCollection images) images.Changed += StateImagesChanged;
                // A list disposed with its form (before the tree loses the focus) leaves no index it lacks.
                if (value is ImageList list) list.Disposed += StateImagesChanged;
                base.StateImageList = AsImageList(value);
                ShowStateImages();
            }
        }

        private void StateImagesChanged(object sender, EventArgs e)
        {
            base.StateImageList = AsImageList(stateImageList);
            ShowStateImages();
        }

        private void ShowStateImages()
        {
            foreach (TreeListNode node in nodes.All()) node.ShowStateImage();
        }

        protected override void CreateHandle()
        {
            ShowStateImages();
            base.CreateHandle();
        }

        internal ImageList StateImageListCore
        {
            get { return base.StateImageList; }
        }

        private static ImageList AsImageList(object images)
        {
            ImageList list = images as ImageList;
            if (list != null || images == null) return list;
            ImageCollection collection = images as ImageCollection;
            if (collection == null) return null;
            ImageList copy = new ImageList { ColorDepth = ColorDepth.Depth32Bit, ImageSize = collection.ImageSize };
            foreach (Image image in collection.Images) copy.Images.Add(image);
            return copy;
        }

        // Columns are shown in each node's text, so there is nothing to size.
        public void BestFitColumns()
        {
        }

        public TreeListViewInfo ViewInfo
        {
            get
            {
                if (viewInfo == null) viewInfo = CreateViewInfo();
                return viewInfo;
            }
        }

        protected virtual TreeListViewInfo CreateViewInfo()
        {
            return new TreeListViewInfo(this);
        }

        private void ApplyOptions()
        {
            ShowPlusMinus = optionsView.ShowButtons;
            ShowRootLines = optionsView.ShowRoot;
            ShowLines = optionsView.TreeLineStyle != LineStyle.None;
            // In-place editing is possible only with exactly one visible, editable column, because
            // a node's text joins every visible column. DevExpress edits any editable cell of any
            // column.
            LabelEdit = optionsBehavior.Editable && columns.VisibleColumns().Count() == 1 && CanEdit(columns.VisibleColumns().First());
            if (optionsDragAndDrop.DragNodesMode != DragNodesMode.None) AllowDrop = true;
            if (appearance.Row.Options.UseBackColor) BackColor = appearance.Row.BackColor;
            // A TreeView has a single back color, so Empty's back color overrides Row's when both
            // are set. DevExpress paints the empty area and the rows apart.
            if (appearance.Empty.Options.UseBackColor) BackColor = appearance.Empty.BackColor;
            if (appearance.Row.Options.UseForeColor) ForeColor = appearance.Row.ForeColor;
            if (appearance.Row.Options.UseFont) Font = appearance.Row.Font;
        }

        public void BeginInit()
        {
            loading++;
        }

        public void EndInit()
        {
            if (loading > 0) loading--;
            ApplyOptions();
            if (loading == 0 && dataSource != null) BuildFromData();
        }

        // ---- find panel ----

        public bool IsFindPanelVisible
        {
            get { return findPanelVisible || optionsFind.AlwaysVisible; }
        }

        /// <summary>
        /// This only sets the flag that IsFindPanelVisible reads. DevExpress shows a search box
        /// above the nodes, while here nothing is shown and no node is filtered.
        /// </summary>
        public void ShowFindPanel()
        {
            findPanelVisible = true;
        }

        public void HideFindPanel()
        {
            findPanelVisible = false;
        }

        // ---- hit testing ----

        public TreeListHitInfo CalcHitInfo(Point point)
        {
            TreeListHitInfo info = new TreeListHitInfo { HitInfoType = HitInfoType.Empty };
            TreeViewHitTestInfo hit = HitTest(point);
            info.Node = hit.Node as TreeListNode;
            if (info.Node == null) return info;
            // The reported column is always the focused one, wherever the point falls on the node,
            // whereas DevExpress reports the column under the point.
            info.Column = FocusedColumn;
            switch (hit.Location)
            {
                case TreeViewHitTestLocations.PlusMinus: info.HitInfoType = HitInfoType.Button; break;
                case TreeViewHitTestLocations.Image: info.HitInfoType = HitInfoType.SelectImage; break;
                case TreeViewHitTestLocations.StateImage: info.HitInfoType = HitInfoType.StateImage; break;
                case TreeViewHitTestLocations.Indent: info.HitInfoType = HitInfoType.RowIndent; break;
                case TreeViewHitTestLocations.Label: info.HitInfoType = HitInfoType.Cell; break;
                default: info.HitInfoType = HitInfoType.Row; break;
            }
            return info;
        }

        // ---- TreeView events raised as the tree list's ----

        // Not raised again for a value its handler sets, nor while nodes load (BeginUnboundLoad).
        internal void RaiseCellValueChanged(TreeListNode node, TreeListColumn column, object value)
        {
            if (raisingCellValueChanged || loading > 0) return;
            raisingCellValueChanged = true;
            try
            {
                CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(node, column, value));
            }
            finally
            {
                raisingCellValueChanged = false;
            }
        }

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            base.OnBeforeExpand(e);
            TreeListNode node = e.Node as TreeListNode;
            if (node == null || BeforeExpand == null) return;
            BeforeExpandEventArgs args = new BeforeExpandEventArgs(node) { CanExpand = true };
            BeforeExpand(this, args);
            // A node promising children that its handler did not add stays closed.
            e.Cancel = !args.CanExpand || node.Nodes.Count == 0;
        }

        protected override void OnAfterExpand(TreeViewEventArgs e)
        {
            base.OnAfterExpand(e);
            TreeListNode node = e.Node as TreeListNode;
            if (node != null) AfterExpand?.Invoke(this, new NodeEventArgs(node));
        }

        protected override void OnBeforeCollapse(TreeViewCancelEventArgs e)
        {
            base.OnBeforeCollapse(e);
            TreeListNode node = e.Node as TreeListNode;
            if (node == null || BeforeCollapse == null) return;
            BeforeCollapseEventArgs args = new BeforeCollapseEventArgs(node) { CanCollapse = true };
            BeforeCollapse(this, args);
            e.Cancel = !args.CanCollapse;
        }

        protected override void OnAfterCollapse(TreeViewEventArgs e)
        {
            base.OnAfterCollapse(e);
            TreeListNode node = e.Node as TreeListNode;
            if (node != null) AfterCollapse?.Invoke(this, new NodeEventArgs(node));
        }

        protected override void OnBeforeSelect(TreeViewCancelEventArgs e)
        {
            if (clickFocused && e.Action == TreeViewAction.ByMouse)
            {
                e.Cancel = true;
                return;
            }
            base.OnBeforeSelect(e);
            if (BeforeFocusNode == null) return;
            BeforeFocusNodeEventArgs args = new BeforeFocusNodeEventArgs(SelectedNode as TreeListNode, e.Node as TreeListNode) { CanFocus = true };
            BeforeFocusNode(this, args);
            e.Cancel = !args.CanFocus;
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            ShowFocusChange(e.Node as TreeListNode);
        }

        private void ShowFocusChange(TreeListNode node)
        {
            if (node == lastFocused) return;
            TreeListNode old = lastFocused;
            lastFocused = node;
            if (node != null && !(optionsSelection.MultiSelect && (ModifierKeys & Keys.Control) != 0)) selection.Clear();
            if (node != null) selection.Add(node);
            FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, node));
        }

        protected override void OnBeforeLabelEdit(NodeLabelEditEventArgs e)
        {
            base.OnBeforeLabelEdit(e);
            if (!optionsBehavior.Editable) e.CancelEdit = true;
        }

        protected override void OnAfterLabelEdit(NodeLabelEditEventArgs e)
        {
            base.OnAfterLabelEdit(e);
            TreeListNode node = e.Node as TreeListNode;
            TreeListColumn column = FocusedColumn;
            if (node == null || column == null || e.Label == null || e.CancelEdit) return;
            CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(node, column, e.Label));
            node.SetValue(column, e.Label);
            // The node shows its values (its handlers may have changed them), not the edited text.
            e.CancelEdit = true;
        }

        protected override void OnDrawNode(DrawTreeNodeEventArgs e)
        {
            TreeListNode node = e.Node as TreeListNode;
            if (node == null || customDrawNodeCell == null)
            {
                e.DrawDefault = true;
                base.OnDrawNode(e);
                return;
            }
            AppearanceObject look = new AppearanceObject();
            // The handler is called once per node, with the focused column and the node's whole
            // text, while DevExpress raises this event for each cell, one per node and column.
            CustomDrawNodeCellEventArgs args = new CustomDrawNodeCellEventArgs(e.Graphics, e.Bounds, look, node, FocusedColumn) { CellText = node.Text };
            customDrawNodeCell(this, args);
            if (args.Handled) return;
            bool selected = (e.State & TreeNodeStates.Selected) != 0;
            Color back = selected ? SystemColors.Highlight : look.Options.UseBackColor ? look.BackColor : node.BackColor.IsEmpty ? BackColor : node.BackColor;
            Color fore = selected ? SystemColors.HighlightText : look.Options.UseForeColor ? look.ForeColor : node.ForeColor.IsEmpty ? ForeColor : node.ForeColor;
            using (SolidBrush brush = new SolidBrush(back)) e.Graphics.FillRectangle(brush, e.Bounds);
            TextRenderer.DrawText(e.Graphics, args.CellText, look.Options.UseFont ? look.Font : node.NodeFont ?? Font, e.Bounds, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
        }

        // ---- drops ----

        // Mono's drop target reports no keys or buttons held (KeyState 0); the handlers get them as Windows gives them.
        protected override void OnDragEnter(DragEventArgs e)
        {
            DragEventArgs args = WithKeyState(e);
            base.OnDragEnter(args);
            e.Effect = args.Effect;
        }

        protected override void OnDragOver(DragEventArgs e)
        {
            DragEventArgs args = WithKeyState(e);
            base.OnDragOver(args);
            e.Effect = args.Effect;
        }

        protected override void OnDragDrop(DragEventArgs e)
        {
            base.OnDragDrop(WithKeyState(e));
        }

        private static DragEventArgs WithKeyState(DragEventArgs e)
        {
            MouseButtons buttons = MouseButtons;
            Keys keys = ModifierKeys;
            int state = ((buttons & MouseButtons.Left) != 0 ? 1 : 0) | ((buttons & MouseButtons.Right) != 0 ? 2 : 0) | ((keys & Keys.Shift) != 0 ? 4 : 0)
                | ((keys & Keys.Control) != 0 ? 8 : 0) | ((buttons & MouseButtons.Middle) != 0 ? 16 : 0) | ((keys & Keys.Alt) != 0 ? 32 : 0);
            return new DragEventArgs(e.Data, e.KeyState | state, e.X, e.Y, e.AllowedEffect, e.Effect);
        }

        // Ctrl+clicking the focused node again takes it out of a multiple selection.
        protected override void OnMouseDown(MouseEventArgs e)
        {
            TreeNode hit = GetNodeAt(e.Location);
            if (hit != null && optionsSelection.MultiSelect && (ModifierKeys & Keys.Control) != 0 && hit == SelectedNode)
            {
                TreeListNode node = hit as TreeListNode;
                if (node != null && selection.Contains(node)) selection.Remove(node);
            }
            pressedNode = e.Button == MouseButtons.Left && !(ShowPlusMinus && HitTest(e.Location).Location == TreeViewHitTestLocations.PlusMinus) ? hit : null;
            pressedAt = MousePosition;
            base.OnMouseDown(e);
        }

        // The mouse dragged from the pressed node (on the screen: a tree that a scrolling form moves as it takes the
        // focus has not been dragged) chooses no node.
        protected override void OnMouseMove(MouseEventArgs e)
        {
            Size drag = SystemInformation.DragSize;
            if (Math.Abs(MousePosition.X - pressedAt.X) >= drag.Width || Math.Abs(MousePosition.Y - pressedAt.Y) >= drag.Height) pressedNode = null;
            base.OnMouseMove(e);
        }

        // A click (the left button pressed on a node and let go, not dragged) focuses the pressed node before the tree's
        // Click, as the tree list does; the tree view would choose it only as the button comes up, after Click.
        protected override void OnClick(EventArgs e)
        {
            MouseEventArgs me = e as MouseEventArgs;
            if (me != null && me.Button == MouseButtons.Left && pressedNode != null)
            {
                SelectedNode = pressedNode;
                clickFocused = true;
            }
            base.OnClick(e);
        }

        // The button coming up after such a click chooses no node again.
        protected override void OnMouseUp(MouseEventArgs e)
        {
            pressedNode = null;
            base.OnMouseUp(e);
            clickFocused = false;
        }
    }
}
