// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfPage.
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
    /// <summary>A page of a loaded PDF document.</summary>
    public class PdfPage
    {
        internal readonly PdfSharp.Pdf.PdfPage Page;

        internal PdfPage(PdfSharp.Pdf.PdfPage page)
        {
            Page = page;
        }

        public PdfRectangle CropBox
        {
            get
            {
                var box = Page.CropBox;
                return box.IsZero ? new PdfRectangle(Page.Width.Point, Page.Height.Point) : new PdfRectangle(box.Width, box.Height);
            }
        }
    }
}
