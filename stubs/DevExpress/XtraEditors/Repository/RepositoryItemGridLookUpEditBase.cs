// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemGridLookUpEditBase.
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Settings of a lookup editor whose drop-down is a grid: View is the grid view shown over DataSource.</summary>
    public class RepositoryItemGridLookUpEditBase : RepositoryItemLookUpEditBase
    {
        GridControl grid;

        public RepositoryItemGridLookUpEditBase() { View = new GridView(); }

        public override string EditorTypeName => "GridLookUpEdit";
        public GridView View { get; }
        public PopupWidthMode PopupWidthMode { get; set; }
        public bool ShowFooter { get; set; } = true;
        public bool AutoComplete { get; set; } = true;

        /// <summary>The grid the drop-down shows: View over DataSource.</summary>
        internal GridControl PopupGrid
        {
            get
            {
                if (grid == null) { grid = new GridControl { BindingContext = new System.Windows.Forms.BindingContext() }; grid.MainView = View; }
                if (!ReferenceEquals(grid.DataSource, DataSource)) grid.DataSource = DataSource;
                return grid;
            }
        }

        /// <summary>One view column per field of DataSource.</summary>
        public void PopulateViewColumns()
        {
            var g = PopupGrid;
            View.PopulateColumns();
        }

        protected override void Dispose(bool disposing) { if (disposing) grid?.Dispose(); base.Dispose(disposing); }
    }
}
