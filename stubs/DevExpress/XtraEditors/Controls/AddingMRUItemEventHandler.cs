// Stand-in for the DevExpress WinForms suite (not served by any registry): AddingMRUItemEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void AddingMRUItemEventHandler(object sender, AddingMRUItemEventArgs e);
}
