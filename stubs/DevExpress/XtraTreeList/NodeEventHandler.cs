// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.NodeEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);
}
