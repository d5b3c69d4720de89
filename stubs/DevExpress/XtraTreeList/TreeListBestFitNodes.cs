// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListBestFitNodes.
namespace DevExpress.XtraTreeList
{
    public enum TreeListBestFitNodes
    {
        Display = 0,
        Visible = 1,
        All = 2
    }
}
