// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsSelection; MultiSelect lets
// Ctrl+click select several nodes, the rest is remembered.
namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsSelection
    {
        public bool MultiSelect { get; set; }
        public bool InvertSelection { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
    }
}
