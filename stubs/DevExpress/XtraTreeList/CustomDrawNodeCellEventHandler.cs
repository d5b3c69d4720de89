// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.CustomDrawNodeCellEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void CustomDrawNodeCellEventHandler(object sender, CustomDrawNodeCellEventArgs e);
}
