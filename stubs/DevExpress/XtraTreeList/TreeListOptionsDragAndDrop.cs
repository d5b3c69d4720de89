// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsDragAndDrop, (remembered only)
namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsDragAndDrop
    {
        public bool ExpandNodeOnDrag { get; set; } = true;
        public DragNodesMode DragNodesMode { get; set; }
    }
}
