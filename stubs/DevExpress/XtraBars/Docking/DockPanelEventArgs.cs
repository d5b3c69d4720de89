// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanelEventArgs.
using System;

namespace DevExpress.XtraBars.Docking
{
    public class DockPanelEventArgs : EventArgs
    {
        public DockPanelEventArgs(DockPanel panel)
        {
            Panel = panel;
        }

        public DockPanel Panel { get; private set; }
    }
}
