// Stand-in for LogicNP.EZNamespaceExtensions.ExecuteMenuitemsEventArgs: a menu item chosen for some items.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class ExecuteMenuitemsEventArgs : EventArgs
    {
        internal ExecuteMenuitemsEventArgs(NSEItem[] children, NSEMenuItem menuItem)
        {
            Children = children ?? new NSEItem[0];
            MenuItem = menuItem;
        }

        public NSEItem[] Children { get; private set; }
        public NSEMenuItem MenuItem { get; private set; }
    }
}
