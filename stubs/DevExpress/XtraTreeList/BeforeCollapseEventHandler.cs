// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.BeforeCollapseEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void BeforeCollapseEventHandler(object sender, BeforeCollapseEventArgs e);
}
