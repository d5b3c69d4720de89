// Stand-in for the kit's context menu: the items an extension and the shell put into the menu of some items.
using System.Collections.Generic;

namespace LogicNP.EZNamespaceExtensions
{
    public class NSEMenu
    {
        private readonly List<NSEMenuItem> items = new List<NSEMenuItem>();

        /// <summary>Adds an item: its text, the verb it is invoked by and its help text (status bar).</summary>
        public NSEMenuItem AddItem(string text, string verb, string helpText)
        {
            NSEMenuItem item = new NSEMenuItem(text, verb, helpText);
            items.Add(item);
            return item;
        }

        public IList<NSEMenuItem> Items
        {
            get { return items.AsReadOnly(); }
        }
    }
}
