// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.
namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle
    {
        None = 0,
        CellFocus = 1,
        RowFocus = 2,
        RowFullFocus = 3
    }
}
