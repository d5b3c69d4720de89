// Stand-in for the DevExpress WinForms suite (not served by any registry): CloseUpEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void CloseUpEventHandler(object sender, CloseUpEventArgs e);
}
