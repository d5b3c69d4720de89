// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Alerter.AlertFormClosingEventArgs.
using System.Windows.Forms;

namespace DevExpress.XtraBars.Alerter
{
    public class AlertFormClosingEventArgs : FormClosingEventArgs
    {
        public AlertFormClosingEventArgs(Form alertForm, CloseReason reason) : base(reason, false)
        {
            AlertForm = alertForm;
        }

        public Form AlertForm { get; private set; }
    }
}
