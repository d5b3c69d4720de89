// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarItemImageOptions, the images of a bar item.
using System;
using System.Drawing;

namespace DevExpress.XtraBars
{
    public class BarItemImageOptions
    {
        private readonly Action changed;
        private Image image;
        private Image largeImage;
        private int imageIndex = -1;
        private int largeImageIndex = -1;

        internal BarItemImageOptions(Action changed)
        {
            this.changed = changed;
        }

        public Image Image
        {
            get { return image; }
            set { image = value; changed(); }
        }

        public Image LargeImage
        {
            get { return largeImage; }
            set { largeImage = value; changed(); }
        }

        public int ImageIndex
        {
            get { return imageIndex; }
            set { imageIndex = value; changed(); }
        }

        public int LargeImageIndex
        {
            get { return largeImageIndex; }
            set { largeImageIndex = value; changed(); }
        }

        // Vector images are remembered; entries show the bitmap images.
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        /// <summary>
        /// Images and LargeImages are only stored. BarItem.GetImage looks indexes up in the
        /// manager's image lists, whereas DevExpress uses these collections for the item when they
        /// are set.
        /// </summary>
        public object Images { get; set; }
        public object LargeImages { get; set; }
    }
}
