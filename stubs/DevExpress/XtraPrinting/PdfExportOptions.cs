// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PdfExportOptions.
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

namespace DevExpress.XtraPrinting
{
    /// <summary>Settings of a PDF export.</summary>
    public class PdfExportOptions
    {
        public bool Compressed { get; set; } = true;
        public PdfJpegImageQuality ImageQuality { get; set; } = PdfJpegImageQuality.Highest;
        public string NeverEmbeddedFonts { get; set; } = "";
        public PdfDocumentOptions DocumentOptions { get; } = new PdfDocumentOptions();
    }
}
