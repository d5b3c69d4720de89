// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarItemLink.
namespace DevExpress.XtraNavBar
{
    /// <summary>An item's appearance in a group.</summary>
    public class NavBarItemLink
    {
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; }
        public string Caption => Item?.Caption ?? "";
        public NavBarGroup Group { get; internal set; }
    }
}
