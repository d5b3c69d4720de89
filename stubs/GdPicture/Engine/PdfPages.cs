// Stand-in helper for GdPicture's PDF page rendering: pages drawn by PDFium (the Docnet.Core package).
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using Docnet.Core;
using Docnet.Core.Models;

namespace GdPictureStandIn
{
    public static class PdfPages
    {
        public static bool IsPdf(byte[] data)
        {
            return data.Length > 4 && data[0] == '%' && data[1] == 'P' && data[2] == 'D' && data[3] == 'F';
        }

        public static int PageCount(byte[] data, string password)
        {
            using (var reader = Open(data, password, 1.0))
                return reader.GetPageCount();
        }

        /// <summary>The page (0-based) at the given resolution, on white.</summary>
        public static Bitmap Render(byte[] data, string password, int pageIndex, float dpi)
        {
            using (var reader = Open(data, password, dpi / 72.0))
            using (var pageReader = reader.GetPageReader(pageIndex))
            {
                int width = pageReader.GetPageWidth(), height = pageReader.GetPageHeight();
                byte[] bgra = pageReader.GetImage();
                var page = new Bitmap(width, height, PixelFormat.Format32bppArgb);
                BitmapData bits = page.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                for (int row = 0; row < height; row++)
                    Marshal.Copy(bgra, row * width * 4, bits.Scan0 + row * bits.Stride, width * 4);
                page.UnlockBits(bits);
                var flat = new Bitmap(width, height, PixelFormat.Format32bppArgb);
                flat.SetResolution(dpi, dpi);
                using (Graphics g = Graphics.FromImage(flat))
                {
                    g.Clear(Color.White);
                    g.DrawImage(page, 0, 0, width, height);
                }
                page.Dispose();
                return flat;
            }
        }

        /// <summary>
        /// The box (in inches from the page's top left) of the occurrence-th (1-based) place the
        /// text stands on the page (0-based); false when the page has no such occurrence.
        /// </summary>
        public static bool FindText(byte[] data, string password, int pageIndex, string text, int occurrence, bool caseSensitive, out RectangleF inches)
        {
            inches = RectangleF.Empty;
            if (string.IsNullOrEmpty(text) || occurrence < 1)
                return false;
            using (var reader = Open(data, password, 1.0))
            using (var pageReader = reader.GetPageReader(pageIndex))
            {
                var chars = new System.Collections.Generic.List<Character>(pageReader.GetCharacters());
                var sb = new System.Text.StringBuilder();
                foreach (Character c in chars)
                    sb.Append(c.Char);
                string page = sb.ToString();
                StringComparison cmp = caseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
                int at = -1;
                for (int n = 0; n < occurrence; n++)
                {
                    at = page.IndexOf(text, at + 1, cmp);
                    if (at < 0)
                        return false;
                }
                // At scale 1 a page pixel is a point (1/72 inch).
                int left = int.MaxValue, top = int.MaxValue, right = int.MinValue, bottom = int.MinValue;
                for (int i = at; i < at + text.Length; i++)
                {
                    BoundBox b = chars[i].Box;
                    if (b.Right <= b.Left && b.Bottom <= b.Top)
                        continue;
                    left = Math.Min(left, b.Left); top = Math.Min(top, b.Top);
                    right = Math.Max(right, b.Right); bottom = Math.Max(bottom, b.Bottom);
                }
                if (left == int.MaxValue)
                    return false;
                inches = new RectangleF(left / 72f, top / 72f, (right - left) / 72f, (bottom - top) / 72f);
                return true;
            }
        }

        private static Docnet.Core.Readers.IDocReader Open(byte[] data, string password, double scale)
        {
            return string.IsNullOrEmpty(password)
                ? DocLib.Instance.GetDocReader(data, new PageDimensions(scale))
                : DocLib.Instance.GetDocReader(data, password, new PageDimensions(scale));
        }
    }
}
