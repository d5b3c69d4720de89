// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.ItemClickEventHandler.
namespace DevExpress.XtraBars
{
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);
}
