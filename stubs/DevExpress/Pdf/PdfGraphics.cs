// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfGraphics.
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
using PdfSharp.Drawing;
using DevExpress.XtraPrinting.Native;

namespace DevExpress.Pdf
{
    /// <summary>Records drawing (text, transforms) in units of 1/dpi inch and adds it to a page with
    /// AddToPageForeground, through PDFsharp.</summary>
    public class PdfGraphics : IDisposable
    {
        private readonly List<Action<XGraphics>> operations = new List<Action<XGraphics>>();

        public SizeF MeasureString(string text, Font font)
        {
            XGraphics g = XGraphics.CreateMeasureContext(new XSize(10000, 10000), XGraphicsUnit.Point, XPageDirection.Downwards);
            XSize size = g.MeasureString(text ?? "", PdfOutput.ToXFont(font));
            g.Dispose();
            return new SizeF((float)size.Width, (float)size.Height);
        }

        public void TranslateTransform(float dx, float dy)
        {
            operations.Add(g => g.TranslateTransform(dx, dy));
        }

        public void RotateTransform(float angle)
        {
            operations.Add(g => g.RotateTransform(angle));
        }

        public void DrawString(string text, Font font, SolidBrush brush, RectangleF layout, PdfStringFormat format)
        {
            Color c = brush.Color;
            XFont xf = PdfOutput.ToXFont(font);
            var xformat = new XStringFormat
            {
                Alignment = format == null ? XStringAlignment.Near : (XStringAlignment)(int)format.Alignment,
                LineAlignment = format == null ? XLineAlignment.Near : (XLineAlignment)(int)format.LineAlignment
            };
            // The text is drawn as one line, placed by the two alignments inside the rectangle and
            // not wrapped to its width, since PDFsharp's DrawString does not wrap, unlike
            // DevExpress, which wraps text within the rectangle unless told not to.
            operations.Add(g => g.DrawString(text ?? "", xf, new XSolidBrush(PdfOutput.ToXColor(c)), new XRect(layout.X, layout.Y, layout.Width, layout.Height), xformat));
        }

        /// <summary>Draws what was recorded over the page's content; one drawing unit is 1/dpi inch.</summary>
        public void AddToPageForeground(PdfPage page, float dpiX, float dpiY)
        {
            using (XGraphics g = XGraphics.FromPdfPage(page.Page, XGraphicsPdfPageOptions.Append))
            {
                g.ScaleTransform(72.0 / dpiX, 72.0 / dpiY);
                foreach (Action<XGraphics> op in operations) op(g);
            }
        }

        public void Dispose()
        {
            operations.Clear();
        }
    }
}
