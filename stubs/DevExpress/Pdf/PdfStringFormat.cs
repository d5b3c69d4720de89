// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfStringFormat.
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

namespace DevExpress.Pdf
{
    /// <summary>Alignment of text drawn into a rectangle.</summary>
    public class PdfStringFormat
    {
        public static PdfStringFormat GenericTypographic => new PdfStringFormat();

        public PdfStringAlignment Alignment { get; set; }
        public PdfStringAlignment LineAlignment { get; set; }
    }
}
