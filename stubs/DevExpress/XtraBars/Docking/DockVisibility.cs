// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockVisibility.
namespace DevExpress.XtraBars.Docking
{
    public enum DockVisibility
    {
        Visible = 0,
        Hidden = 1,
        AutoHide = 2
    }
}
