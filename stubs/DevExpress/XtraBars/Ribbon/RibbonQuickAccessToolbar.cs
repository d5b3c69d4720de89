// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbar (remembered).
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonQuickAccessToolbar
    {
        public bool ShowCustomizeItem { get; set; } = true;
    }
}
