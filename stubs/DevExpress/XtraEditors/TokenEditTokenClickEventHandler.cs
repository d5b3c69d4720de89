// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditTokenClickEventHandler.
namespace DevExpress.XtraEditors
{
    public delegate void TokenEditTokenClickEventHandler(object sender, TokenEditTokenClickEventArgs e);
}
