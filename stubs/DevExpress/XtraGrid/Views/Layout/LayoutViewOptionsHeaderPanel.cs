// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewOptionsHeaderPanel, (remembered only)
namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewOptionsHeaderPanel
    {
        public bool ShowPanButton { get; set; } = true;
        public bool ShowCustomizeButton { get; set; } = true;
    }
}
