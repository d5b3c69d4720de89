// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter (remembered only).
namespace DevExpress.XtraGrid.Views.Base
{
    public class ColumnViewOptionsFilter
    {
        public bool AllowFilterEditor { get; set; } = true;
        public DevExpress.XtraGrid.Columns.ColumnFilterPopupMode ColumnFilterPopupMode { get; set; }
    }
}
