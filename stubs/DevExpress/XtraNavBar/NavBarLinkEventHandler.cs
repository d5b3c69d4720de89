// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarLinkEventHandler.
namespace DevExpress.XtraNavBar
{
    /// <summary>Handles a click on a navigation-bar item's link.</summary>
    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);
}
