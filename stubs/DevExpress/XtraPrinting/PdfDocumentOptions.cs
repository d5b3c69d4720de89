// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PdfDocumentOptions.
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
    /// <summary>The document information written into an exported PDF.</summary>
    public class PdfDocumentOptions
    {
        public string Application { get; set; } = "";
        public string Author { get; set; } = "";
        public string Keywords { get; set; } = "";
        public string Subject { get; set; } = "";
        public string Title { get; set; } = "";
    }
}
