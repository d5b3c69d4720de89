// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfPasswordRequestedEventHandler.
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
    /// <summary>Handles a PDF password request.</summary>
    public delegate void PdfPasswordRequestedEventHandler(object sender, PdfPasswordRequestedEventArgs e);
}
