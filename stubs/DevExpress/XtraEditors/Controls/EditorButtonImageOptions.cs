// Stand-in for the DevExpress WinForms suite (not served by any registry): EditorButtonImageOptions.
using System.Drawing;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>Image settings of an editor button.</summary>
    public class EditorButtonImageOptions
    {
        public EditorButtonImageOptions() { }
        public Image Image { get; set; }
        /// <summary>An ImageList or ImageCollection ImageIndex points into.</summary>
        public object ImageList { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        public ImageLocation Location { get; set; }
        public bool EnableTransparency { get; set; }
        internal Image ResolvedImage => Image ?? DevExpress.Utils.ImageCollection.GetImageListImage(ImageList, ImageIndex);
    }
}
