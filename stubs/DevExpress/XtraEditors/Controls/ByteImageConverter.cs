// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraEditors.Controls.ByteImageConverter.
using System.Drawing;
using System.IO;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>Turns the bytes of a stored picture into an image and back.</summary>
    public static class ByteImageConverter
    {
        public static Image FromByteArray(byte[] bytes)
        {
            if (bytes == null || bytes.Length == 0) return null;
            using (var ms = new MemoryStream(bytes))
            using (var img = Image.FromStream(ms))
                return new Bitmap(img);
        }

        public static byte[] ToByteArray(Image image, System.Drawing.Imaging.ImageFormat format)
        {
            if (image == null) return null;
            using (var ms = new MemoryStream())
            {
                image.Save(ms, format);
                return ms.ToArray();
            }
        }
    }
}
