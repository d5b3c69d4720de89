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

        private static Docnet.Core.Readers.IDocReader Open(byte[] data, string password, double scale)
        {
            return string.IsNullOrEmpty(password)
                ? DocLib.Instance.GetDocReader(data, new PageDimensions(scale))
                : DocLib.Instance.GetDocReader(data, password, new PageDimensions(scale));
        }
    }
}
