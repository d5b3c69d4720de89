// Stand-in for the DevExpress WinForms suite (not served by any registry): TextEditCustomHighlightTextEventHandler.
namespace DevExpress.XtraEditors
{
    public delegate void TextEditCustomHighlightTextEventHandler(object sender, TextEditCustomHighlightTextEventArgs e);
}
