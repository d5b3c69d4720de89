// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsFind, (remembered only)
namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsFind
    {
        public bool AllowIncrementalSearch { get; set; }
        public bool AlwaysVisible { get; set; }
    }
}
