// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.PdfOutput.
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
using PdfSharp.Pdf;
using PdfSharp.Drawing;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Writes built pages into a PDF file with PDFsharp (text stays text).</summary>
    internal static class PdfOutput
    {
        private const double K = 0.72; // points per hundredth of an inch

        public static XFont ToXFont(Font font)
        {
            Font f = font ?? Control.DefaultFont;
            XFontStyleEx style = XFontStyleEx.Regular;
            if (f.Bold) style |= XFontStyleEx.Bold;
            if (f.Italic) style |= XFontStyleEx.Italic;
            if (f.Underline) style |= XFontStyleEx.Underline;
            if (f.Strikeout) style |= XFontStyleEx.Strikeout;
            SystemFontResolver.Install();
            return new XFont(f.Name, f.SizeInPoints, style);
        }

        public static XColor ToXColor(Color c)
        {
            return XColor.FromArgb(c.A, c.R, c.G, c.B);
        }

        public static void Write(IList<Page> pages, Stream stream, PdfExportOptions options)
        {
            SystemFontResolver.Install();
            using (var doc = new PdfDocument())
            {
                if (options != null)
                {
                    PdfDocumentOptions o = options.DocumentOptions;
                    if (!string.IsNullOrEmpty(o.Title)) doc.Info.Title = o.Title;
                    if (!string.IsNullOrEmpty(o.Author)) doc.Info.Author = o.Author;
                    if (!string.IsNullOrEmpty(o.Subject)) doc.Info.Subject = o.Subject;
                    if (!string.IsNullOrEmpty(o.Keywords)) doc.Info.Keywords = o.Keywords;
                    if (!string.IsNullOrEmpty(o.Application)) doc.Info.Creator = o.Application;
                }
                foreach (Page page in pages)
                {
                    PdfPage p = doc.AddPage();
                    p.Width = XUnit.FromPoint(page.PageSize.Width * K);
                    p.Height = XUnit.FromPoint(page.PageSize.Height * K);
                    using (XGraphics gfx = XGraphics.FromPdfPage(p))
                    {
                        foreach (PageItem item in page.Items)
                            DrawItem(gfx, item);
                    }
                }
                if (doc.PageCount == 0)
                    doc.AddPage();
                doc.Save(stream, false);
            }
        }

        private static XRect R(RectangleF r)
        {
            return new XRect(r.X * K, r.Y * K, r.Width * K, r.Height * K);
        }

        private static void DrawItem(XGraphics gfx, PageItem item)
        {
            XRect r = R(item.Bounds);
            if (item.Kind == PageItemKind.Line)
            {
                gfx.DrawLine(new XPen(ToXColor(item.ForeColor), Math.Max(0.5, item.LineWidth * 0.75)), r.Left, r.Top + r.Height / 2, r.Right, r.Top + r.Height / 2);
                return;
            }
            if (item.BackColor.A > 0)
                gfx.DrawRectangle(new XSolidBrush(ToXColor(item.BackColor)), r);
            if (item.Kind == PageItemKind.Image && item.Image != null)
            {
                using (var ms = new MemoryStream())
                {
                    item.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                    ms.Position = 0;
                    XImage img = XImage.FromStream(ms);
                    gfx.DrawImage(img, R(ImagePlacement.Place(item.Image.Size, item.TextBounds, item.Sizing)));
                }
            }
            else if (!string.IsNullOrEmpty(item.Text))
            {
                XFont font = ToXFont(item.Font);
                XRect tb = R(item.TextBounds);
                List<string> lines = TextLayout.Wrap(item.Text, (float)tb.Width, item.WordWrap, s => (float)gfx.MeasureString(s, font).Width);
                double lh = font.GetHeight();
                double total = lh * lines.Count;
                double y = tb.Top;
                if (TextLayout.IsMiddle(item.Alignment)) y = tb.Top + (tb.Height - total) / 2;
                else if (TextLayout.IsBottom(item.Alignment)) y = tb.Bottom - total;
                var brush = new XSolidBrush(ToXColor(item.ForeColor));
                gfx.Save();
                gfx.IntersectClip(r);
                foreach (string line in lines)
                {
                    double w = gfx.MeasureString(line, font).Width;
                    double x = tb.Left;
                    if (TextLayout.IsRight(item.Alignment)) x = tb.Right - w;
                    else if (TextLayout.IsCenter(item.Alignment)) x = tb.Left + (tb.Width - w) / 2;
                    gfx.DrawString(line, font, brush, x, y, XStringFormats.TopLeft);
                    y += lh;
                }
                gfx.Restore();
            }
            if (item.Borders != BorderSide.None)
            {
                var pen = new XPen(ToXColor(item.BorderColor), Math.Max(0.5, item.BorderWidth * 0.75));
                if ((item.Borders & BorderSide.Left) != 0) gfx.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom);
                if ((item.Borders & BorderSide.Top) != 0) gfx.DrawLine(pen, r.Left, r.Top, r.Right, r.Top);
                if ((item.Borders & BorderSide.Right) != 0) gfx.DrawLine(pen, r.Right, r.Top, r.Right, r.Bottom);
                if ((item.Borders & BorderSide.Bottom) != 0) gfx.DrawLine(pen, r.Left, r.Bottom, r.Right, r.Bottom);
            }
        }
    }
}
