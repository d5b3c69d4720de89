// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.VisibilityChangedEventArgs.
namespace DevExpress.XtraBars.Docking
{
    public class VisibilityChangedEventArgs : DockPanelEventArgs
    {
        internal VisibilityChangedEventArgs(DockPanel panel, DockVisibility visibility) : base(panel)
        {
            Visibility = visibility;
        }

        public DockVisibility Visibility { get; private set; }
    }
}
