// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Columns.ColumnFilterPopupMode.
namespace DevExpress.XtraGrid.Columns
{
    public enum ColumnFilterPopupMode
    {
        Default = 0,
        Classic = 1,
        CheckedList = 2,
        Excel = 3
    }
}
