// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.ActivePanelChangedEventArgs.
namespace DevExpress.XtraBars.Docking
{
    public class ActivePanelChangedEventArgs : DockPanelEventArgs
    {
        internal ActivePanelChangedEventArgs(DockPanel panel, DockPanel oldPanel) : base(panel)
        {
            OldPanel = oldPanel;
        }

        public DockPanel OldPanel { get; private set; }
    }
}
