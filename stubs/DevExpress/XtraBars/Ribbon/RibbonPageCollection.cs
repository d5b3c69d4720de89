// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPageCollection, the pages (tabs) of a ribbon.
using System.Collections;
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    /// <summary>
    /// Pages can only be added in this stub; the suite's collection also removes and inserts them.
    /// </summary>
    public class RibbonPageCollection : IEnumerable
    {
        private readonly List<RibbonPage> pages = new List<RibbonPage>();
        private readonly RibbonControl ribbon;

        internal RibbonPageCollection(RibbonControl ribbon)
        {
            this.ribbon = ribbon;
        }

        public int Count
        {
            get { return pages.Count; }
        }

        public RibbonPage this[int index]
        {
            get { return pages[index]; }
        }

        public void Add(RibbonPage page)
        {
            pages.Add(page);
            page.Ribbon = ribbon;
            ribbon.TabPages.Add(page);
            page.Build();
        }

        public void AddRange(RibbonPage[] items)
        {
            foreach (RibbonPage page in items) Add(page);
        }

        public IEnumerator GetEnumerator()
        {
            return pages.GetEnumerator();
        }
    }
}
