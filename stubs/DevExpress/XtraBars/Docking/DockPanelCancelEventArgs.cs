// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanelCancelEventArgs.
namespace DevExpress.XtraBars.Docking
{
    public class DockPanelCancelEventArgs : DockPanelEventArgs
    {
        internal DockPanelCancelEventArgs(DockPanel panel) : base(panel)
        {
        }

        public bool Cancel { get; set; }
    }
}
