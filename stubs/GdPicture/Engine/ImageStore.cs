// Stand-in for GdPicture's image handle table: ids handed out for images in memory, shared by every
// GdPictureImaging, GdPicturePDF and GdViewer object the way the SDK shares them.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace GdPictureStandIn
{
    public static class ImageStore
    {
        private static readonly Dictionary<int, GdImage> images = new Dictionary<int, GdImage>();
        private static int nextId = 1;

        public static int Add(GdImage image)
        {
            lock (images)
            {
                int id = nextId++;
                images[id] = image;
                return id;
            }
        }

        public static int Add(Bitmap page)
        {
            var image = new GdImage();
            image.Pages.Add(page);
            return Add(image);
        }

        public static GdImage Get(int id)
        {
            lock (images)
            {
                GdImage image;
                return images.TryGetValue(id, out image) ? image : null;
            }
        }

        public static bool Release(int id)
        {
            GdImage image;
            lock (images)
            {
                if (!images.TryGetValue(id, out image))
                    return false;
                images.Remove(id);
            }
            foreach (Bitmap page in image.Pages)
                page.Dispose();
            return true;
        }

        /// <summary>Reads an image file: every page of a TIFF, the first frame of other formats, every page of a PDF.</summary>
        public static GdImage Load(string path)
        {
            byte[] data = File.ReadAllBytes(path);
            GdImage image = Load(data);
            image.SourcePath = path;
            return image;
        }

        public static GdImage Load(byte[] data)
        {
            var image = new GdImage();
            if (TiffFile.IsTiff(data))
            {
                image.Pages.AddRange(TiffFile.Read(data, out image.TiffCompression));
                image.Format = "TIFF";
                image.IsMultiPage = image.Pages.Count > 1;
            }
            else if (PdfPages.IsPdf(data))
            {
                for (int i = 0; i < PdfPages.PageCount(data, null); i++)
                    image.Pages.Add(PdfPages.Render(data, null, i, 200));
                image.Format = "PDF";
            }
            else
            {
                using (var stream = new MemoryStream(data))
                using (var read = Image.FromStream(stream))
                {
                    image.Format = FormatName(read.RawFormat);
                    var page = new Bitmap(read);
                    Pixels.SameResolution(read, page);
                    image.Pages.Add(page);
                }
            }
            if (image.Pages.Count == 0)
                throw new InvalidDataException("The file holds no page.");
            return image;
        }

        public static string FormatName(ImageFormat format)
        {
            if (format.Equals(ImageFormat.Jpeg)) return "JPEG";
            if (format.Equals(ImageFormat.Png)) return "PNG";
            if (format.Equals(ImageFormat.Gif)) return "GIF";
            if (format.Equals(ImageFormat.Tiff)) return "TIFF";
            return "BMP";
        }
    }
}
