// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Page.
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
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraPrinting
{
    /// <summary>One built page of a printing system's document.</summary>
    public class Page
    {
        internal Page(SizeF size)
        {
            PageSize = size;
        }

        /// <summary>Page size in hundredths of an inch.</summary>
        internal SizeF PageSize;
        /// <summary>The printable area inside the margins, hundredths of an inch.</summary>
        internal RectangleF ContentBounds;
        internal readonly List<PageItem> Items = new List<PageItem>();
    }
}
