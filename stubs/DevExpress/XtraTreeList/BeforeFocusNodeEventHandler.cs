// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.BeforeFocusNodeEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void BeforeFocusNodeEventHandler(object sender, BeforeFocusNodeEventArgs e);
}
