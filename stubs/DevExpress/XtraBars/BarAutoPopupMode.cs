// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarAutoPopupMode.
namespace DevExpress.XtraBars
{
    public enum BarAutoPopupMode
    {
        Default = 0,
        All = 1,
        OnlyMenus = 2,
        None = 3
    }
}
