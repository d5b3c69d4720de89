// Stand-in for LogicNP.EZNamespaceExtensions.GetMenuitemsEventArgs: the items a context menu is for (none: the
// folder's background) and the menu to add to.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class GetMenuitemsEventArgs : EventArgs
    {
        internal GetMenuitemsEventArgs(NSEItem[] children)
        {
            Children = children ?? new NSEItem[0];
            Menu = new NSEMenu();
        }

        public NSEItem[] Children { get; private set; }
        public NSEMenu Menu { get; private set; }
    }
}
