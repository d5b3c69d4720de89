// Stand-in helper for GdPicture's PDF output: pages made from images, written by PDFsharp.
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace GdPictureStandIn
{
    public static class PdfWriter
    {
        /// <summary>Adds one page sized to the image at its resolution, the image filling it.</summary>
        public static void AddImagePage(PdfDocument document, Bitmap image)
        {
            float dpiX = image.HorizontalResolution > 0 ? image.HorizontalResolution : 96;
            float dpiY = image.VerticalResolution > 0 ? image.VerticalResolution : 96;
            PdfPage page = document.AddPage();
            page.Width = XUnit.FromPoint(image.Width * 72.0 / dpiX);
            page.Height = XUnit.FromPoint(image.Height * 72.0 / dpiY);
            var png = new MemoryStream();
            image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
            png.Position = 0;
            using (XGraphics gfx = XGraphics.FromPdfPage(page))
            using (XImage ximage = XImage.FromStream(png))
                gfx.DrawImage(ximage, 0, 0, page.Width.Point, page.Height.Point);
        }

        public static byte[] FromImages(IEnumerable<Bitmap> pages, string title, string author, string subject, string keywords, string creator)
        {
            using (var document = new PdfDocument())
            {
                document.Info.Title = title ?? "";
                document.Info.Author = author ?? "";
                document.Info.Subject = subject ?? "";
                document.Info.Keywords = keywords ?? "";
                document.Info.Creator = creator ?? "";
                foreach (Bitmap page in pages)
                    AddImagePage(document, page);
                var output = new MemoryStream();
                document.Save(output, false);
                return output.ToArray();
            }
        }
    }
}
