// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewMode.
namespace DevExpress.XtraGrid.Views.Layout
{
    public enum LayoutViewMode
    {
        SingleRecord = 0,
        Row = 1,
        Column = 2,
        MultiRow = 3,
        MultiColumn = 4,
        Carousel = 5
    }
}
