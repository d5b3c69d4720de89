// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarLinkContainerItem, an item whose own links stand
// inline wherever the item is linked.
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarLinkContainerItem : BarItem
    {
        private readonly BarItemLinkCollection itemLinks;
        private readonly LinksInfo linksPersistInfo;

        public BarLinkContainerItem()
        {
            itemLinks = new BarItemLinkCollection(this, OnLinksChanged);
            linksPersistInfo = new LinksInfo(itemLinks);
        }

        public BarItemLinkCollection ItemLinks
        {
            get { return itemLinks; }
        }

        public LinksInfo LinksPersistInfo
        {
            get { return linksPersistInfo; }
        }

        public BarItemLink AddItem(BarItem item)
        {
            return itemLinks.Add(item);
        }

        public void AddItems(BarItem[] items)
        {
            itemLinks.AddRange(items);
        }

        // A plain container stands inline; a submenu opens its own drop-down.
        internal virtual bool ExpandsInline
        {
            get { return true; }
        }

        internal virtual void OnLinksChanged()
        {
            // The menus and bars showing this container inline lay out again.
            foreach (BarItemLink link in Links)
            {
                if (link.Links != null) link.Links.OnChanged();
            }
        }
    }
}
