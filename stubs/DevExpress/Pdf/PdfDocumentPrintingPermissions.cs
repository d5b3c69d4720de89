// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfDocumentPrintingPermissions.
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
    /// <summary>Whether a protected PDF may be printed.</summary>
    public enum PdfDocumentPrintingPermissions
    {
        NotAllowed = 0,
        LowQuality = 1,
        Allowed = 2
    }
}
