// Stand-in for the DevExpress WinForms suite (not served by any registry): ListBoxDrawItemEventHandler.
namespace DevExpress.XtraEditors
{
    public delegate void ListBoxDrawItemEventHandler(object sender, ListBoxDrawItemEventArgs e);
}
