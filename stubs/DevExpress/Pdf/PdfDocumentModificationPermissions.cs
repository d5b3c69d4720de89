// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfDocumentModificationPermissions.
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
    /// <summary>Whether a protected PDF may be changed.</summary>
    public enum PdfDocumentModificationPermissions
    {
        NotAllowed = 0,
        DocumentAssembling = 1,
        Allowed = 2
    }
}
