// Stand-in for the DevExpress WinForms suite (not served by any registry): SimpleButtonImageOptions.
using System.Drawing;

namespace DevExpress.XtraEditors
{
    /// <summary>Image settings of a button.</summary>
    public class SimpleButtonImageOptions
    {
        internal System.Action Changed;
        Image image; object imageList; int imageIndex = -1; ImageLocation location;
        public Image Image { get => image; set { image = value; Changed?.Invoke(); } }
        public object ImageList { get => imageList; set { imageList = value; Changed?.Invoke(); } }
        public int ImageIndex { get => imageIndex; set { imageIndex = value; Changed?.Invoke(); } }
        public ImageLocation Location { get => location; set { location = value; Changed?.Invoke(); } }
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        public DevExpress.Utils.DefaultBoolean AllowGlyphSkinning { get; set; }
        public ImageAlignToText ImageToTextAlignment { get; set; }
        internal Image Resolved => image ?? DevExpress.Utils.ImageCollection.GetImageListImage(imageList, imageIndex);
    }
}
