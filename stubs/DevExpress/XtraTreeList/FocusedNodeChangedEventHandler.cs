// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.FocusedNodeChangedEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);
}
