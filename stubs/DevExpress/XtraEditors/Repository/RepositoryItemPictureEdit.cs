// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemPictureEdit.
using System;
using System.Drawing;
using System.IO;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemPictureEdit : RepositoryItem
    {
        PictureSizeMode sizeMode;

        public override string EditorTypeName => "PictureEdit";
        public PictureSizeMode SizeMode { get => sizeMode; set { sizeMode = value; OnPropertiesChanged(); } }
        public PictureStoreMode PictureStoreMode { get; set; }
        public bool ShowMenu { get; set; } = true;
        public CameraMenuItemVisibility ShowCameraMenuItem { get; set; }
        public string NullText { get; set; } = "";
        public System.Drawing.Size SvgImageSize { get; set; }

        /// <summary>The value as an image (an Image, or image bytes).</summary>
        internal static Image ToImage(object value)
        {
            if (value is Image img) return img;
            if (value is byte[] bytes && bytes.Length > 0)
            {
                try { using (var ms = new MemoryStream(bytes)) return new Bitmap(Image.FromStream(ms)); }
                catch (ArgumentException) { return null; }
            }
            return null;
        }

        internal static byte[] ToBytes(Image image)
        {
            if (image == null) return null;
            using (var ms = new MemoryStream()) { image.Save(ms, System.Drawing.Imaging.ImageFormat.Png); return ms.ToArray(); }
        }
    }
}
