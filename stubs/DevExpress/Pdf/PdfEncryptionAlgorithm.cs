// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfEncryptionAlgorithm.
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
    /// <summary>The cipher a protected PDF is written with.</summary>
    public enum PdfEncryptionAlgorithm
    {
        ARC4 = 0,
        AES128 = 1,
        AES256 = 2
    }
}
