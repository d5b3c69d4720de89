// Stand-in helper for the PDF editor controls: a PDF's pages drawn by PDFium (Docnet.Core) and its page text.
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using Docnet.Core;
using Docnet.Core.Models;
using Docnet.Core.Readers;

namespace VSPDFEditorStandIn
{
    internal static class PdfRender
    {
        private static IDocReader Open(byte[] pdf, string password, double scale)
        {
            return string.IsNullOrEmpty(password)
                ? DocLib.Instance.GetDocReader(pdf, new PageDimensions(scale))
                : DocLib.Instance.GetDocReader(pdf, password, new PageDimensions(scale));
        }

        public static int PageCount(byte[] pdf, string password)
        {
            using (IDocReader reader = Open(pdf, password, 1))
                return reader.GetPageCount();
        }

        public static string Text(byte[] pdf, string password, int index)
        {
            using (IDocReader reader = Open(pdf, password, 1))
            using (IPageReader page = reader.GetPageReader(index))
                return page.GetText();
        }

        /// <summary>Page index (0-based) at dpi, on white.</summary>
        public static Bitmap Page(byte[] pdf, string password, int index, double dpi)
        {
            using (IDocReader reader = Open(pdf, password, dpi / 72.0))
            using (IPageReader page = reader.GetPageReader(index))
            {
                int width = page.GetPageWidth(), height = page.GetPageHeight();
                byte[] bgra = page.GetImage();
                using (var raw = new Bitmap(width, height, PixelFormat.Format32bppArgb))
                {
                    BitmapData bits = raw.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                    for (int row = 0; row < height; row++)
                        Marshal.Copy(bgra, row * width * 4, bits.Scan0 + row * bits.Stride, width * 4);
                    raw.UnlockBits(bits);
                    var result = new Bitmap(width, height, PixelFormat.Format32bppArgb);
                    result.SetResolution((float)dpi, (float)dpi);
                    using (Graphics g = Graphics.FromImage(result))
                    {
                        g.Clear(Color.White);
                        g.DrawImage(raw, 0, 0, width, height);
                    }
                    return result;
                }
            }
        }
    }
}
