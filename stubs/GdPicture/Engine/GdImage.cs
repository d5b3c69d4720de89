// Stand-in for GdPicture's image handles: one image (one or more pages) kept in memory under an integer id.
using System.Collections.Generic;
using System.Drawing;

namespace GdPictureStandIn
{
    /// <summary>An image the SDK hands out by id: its pages, the selected page and where it came from.</summary>
    public sealed class GdImage
    {
        public readonly List<Bitmap> Pages = new List<Bitmap>();
        public int CurrentPage;
        public string SourcePath;
        public string Format = "BMP";
        public int TiffCompression;
        /// <summary>File the pages are written to when this image is a multi-page TIFF opened for writing.</summary>
        public string MultiPagePath;
        public bool IsMultiPage;

        public Bitmap Current
        {
            get { return Pages[CurrentPage]; }
            set { Pages[CurrentPage] = value; }
        }
    }
}
