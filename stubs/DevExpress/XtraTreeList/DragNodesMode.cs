// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.DragNodesMode.
namespace DevExpress.XtraTreeList
{
    public enum DragNodesMode
    {
        None = 0,
        Single = 1,
        Multiple = 2,
        Advanced = 3
    }
}
