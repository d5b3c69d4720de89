// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.ActivePanelChangedEventArgs.
namespace DevExpress.XtraBars.Docking
{
    public class ActivePanelChangedEventArgs : DockPanelEventArgs
    {
        internal ActivePanelChangedEventArgs(DockPanel panel) : base(panel)
        {
        }
    }
}
