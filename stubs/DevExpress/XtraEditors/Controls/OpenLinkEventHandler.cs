// Stand-in for the DevExpress WinForms suite (not served by any registry): OpenLinkEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void OpenLinkEventHandler(object sender, OpenLinkEventArgs e);
}
