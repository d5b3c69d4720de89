// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfRectangle.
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
    /// <summary>A rectangle on a PDF page, in points.</summary>
    public class PdfRectangle
    {
        internal PdfRectangle(double width, double height)
        {
            Width = width;
            Height = height;
        }

        public double Width { get; }
        public double Height { get; }
    }
}
