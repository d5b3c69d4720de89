// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfSaveOptions.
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
    /// <summary>How a PDF is saved: with or without encryption.</summary>
    public class PdfSaveOptions
    {
        public PdfEncryptionOptions EncryptionOptions { get; set; }
    }
}
