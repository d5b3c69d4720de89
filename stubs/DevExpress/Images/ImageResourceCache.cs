// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageResourceCache.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Images
{
    /// <summary>The suite's built-in image gallery, looked up by path. The gallery images are not available:
    /// GetImage gives a blank placeholder of the size the name says (16x16, 32x32), the same one for the same path.</summary>
    public class ImageResourceCache
    {
        static readonly ImageResourceCache instance = new ImageResourceCache();
        public static ImageResourceCache Default => instance;

        readonly Dictionary<string, Image> images = new Dictionary<string, Image>(StringComparer.OrdinalIgnoreCase);

        public Image GetImage(string path)
        {
            if (string.IsNullOrEmpty(path)) return null;
            if (images.TryGetValue(path, out var img)) return img;
            int size = path.Contains("32x32") ? 32 : path.Contains("24x24") ? 24 : 16;
            img = new Bitmap(size, size);
            images[path] = img;
            return img;
        }
    }
}
