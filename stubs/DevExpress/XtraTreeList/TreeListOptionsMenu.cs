// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListOptionsMenu, (remembered only)
namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsMenu
    {
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool ShowExpandCollapseItems { get; set; } = true;
    }
}
