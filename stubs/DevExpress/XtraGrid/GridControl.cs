// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.GridControl, the grid control. It is a real
// DataGridView showing its data source through its main view: the view's columns are the DataGridView's columns, and
// the view reads and writes the same rows the DataGridView shows.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public class GridControl : DataGridView, ISupportInitialize
    {
        public const int InvalidRowHandle = -2147483648;

        private readonly ViewRepositoryCollection viewCollection;
        private readonly RepositoryItemCollection repositoryItems = new RepositoryItemCollection();
        private readonly GridLevelTree levelTree = new GridLevelTree();
        private readonly GridControlNavigator embeddedNavigator = new GridControlNavigator();
        private readonly TextBox findBox = new TextBox { Dock = DockStyle.Top, Visible = false };
        private BaseView mainView;
        private object dataSource;
        private string dataMember = string.Empty;
        private int initializing;
        internal int ShowingColumns; // while a view's columns are taken out and put back (see OnPaint)

        public GridControl()
        {
            viewCollection = new ViewRepositoryCollection(this);
            AutoGenerateColumns = false;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            MultiSelect = false;
            BackgroundColor = SystemColors.Window;
            RowHeadersWidth = 24;
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2;
            findBox.TextChanged += delegate
            {
                ColumnView view = mainView as ColumnView;
                if (view != null) view.FindText(findBox.Text);
            };
            Controls.Add(findBox);
        }

        // Occurs once, when the grid is first shown with its data.
        public event EventHandler Load;

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            EventHandler handler = Load;
            if (handler != null) handler(this, EventArgs.Empty);
        }

        // The view the grid shows; the first view it is given when none is set.
        public BaseView MainView
        {
            get { return mainView; }
            set
            {
                if (mainView == value) return;
                if (mainView != null) mainView.Detach(this);
                mainView = value;
                if (mainView == null) return;
                viewCollection.Add(mainView);
                mainView.Attach(this);
                Bind();
            }
        }

        public BaseView DefaultView
        {
            get { return mainView; }
        }

        public ViewRepositoryCollection ViewCollection
        {
            get { return viewCollection; }
        }

        public ViewRepositoryCollection Views
        {
            get { return viewCollection; }
        }

        public RepositoryItemCollection RepositoryItems
        {
            get { return repositoryItems; }
        }

        public GridLevelTree LevelTree
        {
            get { return levelTree; }
        }

        public GridControlNavigator EmbeddedNavigator
        {
            get { return embeddedNavigator; }
        }

        public object MenuManager { get; set; }
        public DevExpress.Utils.ToolTipController ToolTipController { get; set; }

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel
        {
            get
            {
                if (lookAndFeel == null) lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel(this);
                return lookAndFeel;
            }
        }

        private DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel;

        // The data shown: a DataTable, DataView, DataSet (with DataMember) or any list.
        public new object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                Bind();
            }
        }

        public new string DataMember
        {
            get { return dataMember; }
            set
            {
                dataMember = value ?? string.Empty;
                Bind();
            }
        }

        public void BeginInit()
        {
            initializing++;
        }

        public void EndInit()
        {
            if (initializing > 0) initializing--;
            if (initializing == 0) Bind();
        }

        public void BeginUpdate()
        {
            if (mainView != null) mainView.BeginUpdate();
        }

        public void EndUpdate()
        {
            if (mainView != null) mainView.EndUpdate();
        }

        public void RefreshDataSource()
        {
            ColumnView view = mainView as ColumnView;
            if (view != null) view.RefreshData();
        }

        // The handlers of a double-click may close this grid (a folder opened replaces it): the DataGridView's own
        // cell double-click, which follows them, is then left out.
        protected override void OnDoubleClick(EventArgs e)
        {
            try { base.OnDoubleClick(e); }
            catch (ObjectDisposedException) when (IsDisposed) { }
        }

        // A Ctrl+click moves the current cell first: Mono's grid, moving its data position with it, leaves only the new
        // row selected, and its Ctrl toggle then took that row out too. The rows selected before are kept for the toggle.
        protected override bool SetCurrentCellAddressCore(int columnIndex, int rowIndex, bool setAnchorCellAddress, bool validateCurrentCell, bool throughMouseClick)
        {
            if (!throughMouseClick || (ModifierKeys & Keys.Control) == 0) return base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
            DataGridViewRow[] kept = SelectedRows.Cast<DataGridViewRow>().ToArray();
            bool moved = base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
            foreach (DataGridViewRow row in Rows) row.Selected = kept.Contains(row);
            return moved;
        }

        // While the columns are taken out and put back, Mono moves the current cell from column to column and the view
        // raises its focus and selection events, whose handlers may let a paint run (pumping messages): it would draw a
        // half-built column set, its first shown column (where a scroll left it) past the columns there, fail, and
        // leave Mono's drawing broken. That paint waits until the columns stand.
        protected override void OnPaint(PaintEventArgs e)
        {
            if (ShowingColumns == 0) base.OnPaint(e);
        }

        // Once they stand: Mono's first shown column, which stays where a scroll left it (past the columns when they
        // are fewer now: every paint would fail), is taken from the scroll bar again, as a resize does.
        internal void ColumnsShown()
        {
            OnResize(EventArgs.Empty);
            Invalidate();
        }

        // The view shown at a point of the grid (its main view, the only one shown).
        public BaseView GetViewAt(Point point)
        {
            return ClientRectangle.Contains(point) ? mainView : null;
        }

        private void Bind()
        {
            if (initializing > 0) return;
            base.DataMember = string.Empty;
            base.DataSource = null;
            if (mainView != null) mainView.OnDataSourceChanged();
            ColumnView view = mainView as ColumnView;
            if (view != null && view.BindingList != null) base.DataSource = view.BindingList;
            else if (dataSource != null)
            {
                base.DataSource = dataSource;
                base.DataMember = dataMember;
            }
            ShowSortGlyphs();
        }

        // The list of rows the data source stands for (a DataTable gives its default view).
        internal IList ResolveList()
        {
            if (dataSource == null) return null;
            return ListBindingHelper.GetList(dataSource, dataMember) as IList;
        }

        // Makes the DataGridView read its list again.
        internal void RefreshList()
        {
            if (base.DataSource == null || BindingContext == null) return;
            CurrencyManager manager = BindingContext[base.DataSource, base.DataMember] as CurrencyManager;
            if (manager != null) manager.Refresh();
        }

        // Shows a view's columns as this DataGridView's columns, in their visible order.
        internal void ShowColumns(ColumnView view)
        {
            if (view != mainView) return;
            // In their visible order (the hidden ones last): Mono's DisplayIndex, set column by column, does not move the
            // others out of the way and leaves them in another order.
            GridColumn[] wanted = view.Columns.Cast<GridColumn>().OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex).ToArray();
            // Columns shown already, in this order, whose cells keep their kind and field are prepared where they stand,
            // the grid scrolled back to its first column as taking them out did (Mono's first shown column, taken from the
            // scroll bar, stayed past the cells clicked): taking every column out and back at each change of one made a
            // window's column set-up take seconds. A grid with no rows yet takes them out and back, which is quick and makes
            // a grid that was never shown read its rows (an export of such a grid prints them).
            bool inPlace = Rows.Count > 0 && Columns.Count == wanted.Length && wanted.Select((c, i) => c.DataGridView == this && c.Index == i
                && c.CellTemplate != null && c.CellTemplate.GetType() == c.CellType(view.FieldType(c.FieldName))
                && c.DataPropertyName == (view.IsBound(c) ? c.FieldName : string.Empty)).All(b => b);
            foreach (DataGridViewColumn column in Columns.Cast<DataGridViewColumn>().ToArray())
            {
                if (!wanted.Contains(column)) Columns.Remove(column);
            }
            bool allowSort = !(view is GridView) || ((GridView)view).OptionsCustomization.AllowSort;
            foreach (GridColumn column in wanted)
            {
                if (!inPlace && column.DataGridView == this) Columns.Remove(column);
                column.Prepare(view.IsBound(column), view.FieldType(column.FieldName), view.OptionsBehavior.Editable && !view.OptionsBehavior.ReadOnly, allowSort);
                if (!inPlace) Columns.Add(column);
            }
            if (inPlace) foreach (HScrollBar bar in Controls.OfType<HScrollBar>()) bar.Value = bar.Minimum;
            foreach (GridColumn column in wanted.Where(c => c.VisibleIndex >= 0).OrderBy(c => c.VisibleIndex))
            {
                if (column.DisplayIndex != Math.Min(column.VisibleIndex, Columns.Count - 1)) column.DisplayIndex = Math.Min(column.VisibleIndex, Columns.Count - 1);
            }
            ShowSortGlyphs();
        }

        internal void ShowSortGlyphs()
        {
            foreach (DataGridViewColumn column in Columns)
            {
                GridColumn gridColumn = column as GridColumn;
                if (gridColumn == null) continue;
                column.HeaderCell.SortGlyphDirection = gridColumn.SortOrder == ColumnSortOrder.Ascending ? SortOrder.Ascending
                    : gridColumn.SortOrder == ColumnSortOrder.Descending ? SortOrder.Descending : SortOrder.None;
            }
        }

        internal void ShowFindBox(bool show)
        {
            findBox.Visible = show;
            if (show) findBox.Focus();
            else findBox.Text = string.Empty;
        }
    }
}
