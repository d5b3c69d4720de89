// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageListBoxControl.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>A list box whose items are drawn with an image from ImageList (by the item's ImageIndex, or the
    /// ImageIndexMember field of a bound row).</summary>
    public class ImageListBoxControl : BaseListBoxControl
    {
        object imageList;

        /// <summary>An ImageList or ImageCollection.</summary>
        public new object ImageList { get => imageList; set { imageList = value; Invalidate(); } }
        public string ImageIndexMember { get; set; } = "";

        int ImageIndexOf(object item)
        {
            if (item is ImageListBoxItem ii) return ii.ImageIndex;
            if (!string.IsNullOrEmpty(ImageIndexMember))
            {
                var v = FilterItemOnProperty(item, ImageIndexMember);
                if (v != null && !(v is System.DBNull)) { try { return System.Convert.ToInt32(v); } catch (System.FormatException) { } }
            }
            return -1;
        }

        protected override void DrawItemCore(DrawItemEventArgs e)
        {
            e.DrawBackground();
            var r = e.Bounds;
            var img = ImageCollection.GetImageListImage(imageList, ImageIndexOf(Items[e.Index]));
            if (img != null)
            {
                int h = r.Height - 2, w = img.Height > 0 ? img.Width * h / img.Height : h;
                e.Graphics.DrawImage(img, new Rectangle(r.X + 2, r.Y + 1, w, h));
                r = new Rectangle(r.X + w + 5, r.Y, r.Width - w - 5, r.Height);
            }
            DrawItemText(e, r);
            if (ShowFocusRect) e.DrawFocusRectangle();
        }
    }
}
