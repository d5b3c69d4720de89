// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarLinkEventArgs.
using System;

namespace DevExpress.XtraNavBar
{
    /// <summary>The link of a navigation-bar item that was clicked.</summary>
    public class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; }
    }
}
