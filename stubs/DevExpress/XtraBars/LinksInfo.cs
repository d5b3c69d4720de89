// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.LinksInfo, the designer's list of links of a bar, menu or submenu.
// Each entry becomes a real link of its owner as soon as it is added.
using System.Collections;

namespace DevExpress.XtraBars
{
    public class LinksInfo : CollectionBase
    {
        private readonly BarItemLinkCollection links;

        internal LinksInfo(BarItemLinkCollection links)
        {
            this.links = links;
        }

        public LinkPersistInfo this[int index]
        {
            get { return (LinkPersistInfo)List[index]; }
        }

        public int Add(LinkPersistInfo info)
        {
            int index = List.Add(info);
            info.CreateLink(links);
            return index;
        }

        public void AddRange(LinkPersistInfo[] infos)
        {
            if (infos == null) return;
            links.BeginUpdate();
            try
            {
                foreach (LinkPersistInfo info in infos) Add(info);
            }
            finally
            {
                links.EndUpdate();
            }
        }
    }
}
