// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutViewOptionsCustomization, (remembered only)
namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewOptionsCustomization
    {
        public bool AllowSort { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
    }
}
