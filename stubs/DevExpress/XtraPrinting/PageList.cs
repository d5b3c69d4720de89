// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PageList.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Collections.ObjectModel;

namespace DevExpress.XtraPrinting
{
    /// <summary>The pages of a document, in print order.</summary>
    public class PageList : Collection<Page>
    {
        public void AddRange(IEnumerable<Page> pages)
        {
            foreach (Page p in pages.ToList())
                Add(p);
        }
    }
}
