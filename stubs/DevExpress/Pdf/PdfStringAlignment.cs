// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfStringAlignment.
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
    /// <summary>Placement of drawn text in its rectangle.</summary>
    public enum PdfStringAlignment
    {
        Near = 0,
        Center = 1,
        Far = 2
    }
}
