// Stand-in for the DevExpress WinForms suite (not served by any registry): ItemCheckingEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ItemCheckingEventHandler(object sender, ItemCheckingEventArgs e);
}
