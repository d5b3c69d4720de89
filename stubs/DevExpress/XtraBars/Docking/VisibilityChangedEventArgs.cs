// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.VisibilityChangedEventArgs.
namespace DevExpress.XtraBars.Docking
{
    public class VisibilityChangedEventArgs : DockPanelEventArgs
    {
        internal VisibilityChangedEventArgs(DockPanel panel, DockVisibility visibility, DockVisibility oldVisibility) : base(panel)
        {
            Visibility = visibility;
            OldVisibility = oldVisibility;
        }

        public DockVisibility Visibility { get; private set; }
        public DockVisibility OldVisibility { get; private set; }
    }
}
