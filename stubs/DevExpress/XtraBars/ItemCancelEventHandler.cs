// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.ItemCancelEventHandler.
namespace DevExpress.XtraBars
{
    public delegate void ItemCancelEventHandler(object sender, ItemCancelEventArgs e);
}
