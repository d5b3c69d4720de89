// Stand-in for the DevExpress WinForms suite (not served by any registry): ChangingEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);
}
