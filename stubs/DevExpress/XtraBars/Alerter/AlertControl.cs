// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Alerter.AlertControl, the component that shows
// alert windows; FormClosing is raised when one of them closes.
using System.ComponentModel;

namespace DevExpress.XtraBars.Alerter
{
    public class AlertControl : Component
    {
        public AlertControl()
        {
        }

        public AlertControl(IContainer container) : this()
        {
            if (container != null) container.Add(this);
        }

        public event AlertFormClosingEventHandler FormClosing;

        public bool ShowPinButton { get; set; } = true;
    }
}
