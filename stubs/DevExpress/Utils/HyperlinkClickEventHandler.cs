// Stand-in for the DevExpress WinForms suite (not served by any registry): HyperlinkClickEventHandler.
namespace DevExpress.Utils
{
    public delegate void HyperlinkClickEventHandler(object sender, HyperlinkClickEventArgs e);
}
