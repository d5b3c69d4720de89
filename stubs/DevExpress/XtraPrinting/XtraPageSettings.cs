// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.XtraPageSettings.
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
using System.Drawing.Printing;

namespace DevExpress.XtraPrinting
{
    /// <summary>Paper, orientation and margins (hundredths of an inch) of a printing system's pages.</summary>
    public class XtraPageSettings
    {
        public PaperKind PaperKind { get; set; } = PaperKind.Letter;
        public bool Landscape { get; set; }
        public Margins Margins { get; set; } = new Margins(100, 100, 100, 100);

        /// <summary>Page size in hundredths of an inch, turned for landscape.</summary>
        internal SizeF PageSize
        {
            get
            {
                SizeF s = PaperSize(PaperKind);
                return Landscape ? new SizeF(s.Height, s.Width) : s;
            }
        }

        internal static SizeF PaperSize(PaperKind kind)
        {
            switch (kind)
            {
                case PaperKind.Legal: return new SizeF(850, 1400);
                case PaperKind.A3: return new SizeF(1169, 1654);
                case PaperKind.A4: return new SizeF(827, 1169);
                case PaperKind.A5: return new SizeF(583, 827);
                case PaperKind.Executive: return new SizeF(725, 1050);
                case PaperKind.Tabloid: return new SizeF(1100, 1700);
                default: return new SizeF(850, 1100);
            }
        }
    }
}
