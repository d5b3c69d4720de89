// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.ColumnSortMode.
namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode
    {
        Default = 0,
        Value = 1,
        DisplayText = 2,
        Custom = 3
    }
}
