// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.FilterNodeEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void FilterNodeEventHandler(object sender, FilterNodeEventArgs e);
}
