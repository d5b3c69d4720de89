// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonQuickAccessToolbarLocation
    {
        Default = 0,
        Above = 1,
        Below = 2,
        Hidden = 3
    }
}
