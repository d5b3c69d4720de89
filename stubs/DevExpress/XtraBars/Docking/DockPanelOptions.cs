// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanelOptions. ShowCloseButton shows or
// hides the close button of the panel's caption; the rest is remembered.
namespace DevExpress.XtraBars.Docking
{
    public class DockPanelOptions
    {
        private readonly DockPanel panel;
        private bool showCloseButton = true;

        internal DockPanelOptions(DockPanel panel)
        {
            this.panel = panel;
        }

        public bool ShowCloseButton
        {
            get { return showCloseButton; }
            set { showCloseButton = value; panel.UpdateCaption(); }
        }

        public bool ShowMaximizeButton { get; set; }
        public bool ShowMinimizeButton { get; set; }
        public bool ShowAutoHideButton { get; set; } = true;
        public bool FloatOnDblClick { get; set; } = true;
        public bool AllowFloating { get; set; } = true;
        public bool AllowDockTop { get; set; } = true;
        public bool AllowDockBottom { get; set; } = true;
        public bool AllowDockLeft { get; set; } = true;
        public bool AllowDockRight { get; set; } = true;
        public bool AllowDockFill { get; set; } = true;
        public bool AllowDockAsTabbedDocument { get; set; }
    }
}
