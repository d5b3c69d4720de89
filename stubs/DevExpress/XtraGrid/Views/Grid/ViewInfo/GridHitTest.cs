// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.
namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest
    {
        None = 0,
        Column = 1,
        ColumnPanel = 2,
        RowCell = 3,
        RowIndicator = 4,
        EmptyRow = 5,
        GroupPanel = 6,
        HScrollBar = 7,
        VScrollBar = 8,
        Row = 9
    }
}
