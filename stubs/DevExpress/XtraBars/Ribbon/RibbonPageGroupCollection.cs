// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPageGroupCollection.
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    /// <summary>
    /// Only AddRange adds groups here; the suite's collection also has Add and Remove.
    /// </summary>
    public class RibbonPageGroupCollection
    {
        private readonly List<RibbonPageGroup> groups;
        private readonly RibbonPage page;

        internal RibbonPageGroupCollection(List<RibbonPageGroup> groups, RibbonPage page)
        {
            this.groups = groups;
            this.page = page;
        }

        public int Count
        {
            get { return groups.Count; }
        }

        public RibbonPageGroup this[int index]
        {
            get { return groups[index]; }
        }

        public void AddRange(RibbonPageGroup[] items)
        {
            foreach (RibbonPageGroup group in items)
            {
                groups.Add(group);
                group.Page = page;
            }
            page.Build();
        }
    }
}
