// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.BeforeExpandEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void BeforeExpandEventHandler(object sender, BeforeExpandEventArgs e);
}
