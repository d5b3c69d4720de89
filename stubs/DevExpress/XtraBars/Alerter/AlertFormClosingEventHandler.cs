// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Alerter.AlertFormClosingEventHandler.
namespace DevExpress.XtraBars.Alerter
{
    public delegate void AlertFormClosingEventHandler(object sender, AlertFormClosingEventArgs e);
}
