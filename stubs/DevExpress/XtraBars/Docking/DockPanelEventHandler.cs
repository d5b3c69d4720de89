// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanelEventHandler.
namespace DevExpress.XtraBars.Docking
{
    public delegate void DockPanelEventHandler(object sender, DockPanelEventArgs e);
}
