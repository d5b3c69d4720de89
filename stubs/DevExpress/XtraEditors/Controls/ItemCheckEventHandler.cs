// Stand-in for the DevExpress WinForms suite (not served by any registry): ItemCheckEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);
}
