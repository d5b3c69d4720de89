// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarViewKind.
namespace DevExpress.XtraNavBar
{
    public enum NavBarViewKind { Default = 0, ExplorerBar = 1, SideBar = 2, NavigationPane = 3 }
}
