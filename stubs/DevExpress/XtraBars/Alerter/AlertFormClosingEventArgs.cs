// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Alerter.AlertFormClosingEventArgs.
using System.Windows.Forms;

namespace DevExpress.XtraBars.Alerter
{
    public class AlertFormClosingEventArgs : FormClosingEventArgs
    {
        internal AlertFormClosingEventArgs(CloseReason reason) : base(reason, false)
        {
        }
    }
}
