// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.
namespace DevExpress.XtraGrid.Views.Layout
{
    public enum ScrollBarOrientation
    {
        Default = 0,
        Horizontal = 1,
        Vertical = 2
    }
}
