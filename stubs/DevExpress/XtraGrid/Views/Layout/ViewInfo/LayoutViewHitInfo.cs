// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo, what a point
// of a layout view lies over.
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Layout.ViewInfo
{
    public class LayoutViewHitInfo
    {
        public LayoutViewHitInfo()
        {
            RowHandle = GridControl.InvalidRowHandle;
        }

        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        internal bool InCard { get; private set; }

        public bool IsValid
        {
            get { return InCard; }
        }

        internal void Set(int rowHandle, GridColumn column, bool inCard)
        {
            RowHandle = rowHandle;
            Column = column;
            InCard = inCard;
        }
    }
}
