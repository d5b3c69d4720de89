// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PdfJpegImageQuality.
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
    /// <summary>JPEG quality of images in an exported PDF.</summary>
    public enum PdfJpegImageQuality
    {
        Lowest = 10,
        Low = 25,
        Medium = 50,
        High = 75,
        Highest = 100
    }
}
