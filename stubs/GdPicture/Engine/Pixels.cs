// Stand-in helper for GdPicture's pixel work: 32-bit ARGB pixel arrays read from and written to bitmaps.
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace GdPictureStandIn
{
    public static class Pixels
    {
        /// <summary>A copy of the bitmap as 32-bit ARGB (the form every operation here works on).</summary>
        public static Bitmap ToArgb(Image image)
        {
            var copy = new Bitmap(image.Width, image.Height, PixelFormat.Format32bppArgb);
            SameResolution(image, copy);
            using (Graphics g = Graphics.FromImage(copy))
                g.DrawImage(image, 0, 0, image.Width, image.Height);
            return copy;
        }

        /// <summary>Gives target the resolution of source (96 dpi where source has none).</summary>
        public static void SameResolution(Image source, Bitmap target)
        {
            target.SetResolution(source.HorizontalResolution > 0 ? source.HorizontalResolution : 96, source.VerticalResolution > 0 ? source.VerticalResolution : 96);
        }

        public static int[] Read(Bitmap bitmap)
        {
            var data = new int[bitmap.Width * bitmap.Height];
            BitmapData bits = bitmap.LockBits(new Rectangle(0, 0, bitmap.Width, bitmap.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            for (int y = 0; y < bitmap.Height; y++)
                Marshal.Copy(bits.Scan0 + y * bits.Stride, data, y * bitmap.Width, bitmap.Width);
            bitmap.UnlockBits(bits);
            return data;
        }

        public static void Write(Bitmap bitmap, int[] data)
        {
            BitmapData bits = bitmap.LockBits(new Rectangle(0, 0, bitmap.Width, bitmap.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
            for (int y = 0; y < bitmap.Height; y++)
                Marshal.Copy(data, y * bitmap.Width, bits.Scan0 + y * bits.Stride, bitmap.Width);
            bitmap.UnlockBits(bits);
        }

        public static int Luma(int argb)
        {
            int r = (argb >> 16) & 255, g = (argb >> 8) & 255, b = argb & 255;
            return (r * 299 + g * 587 + b * 114) / 1000;
        }

        /// <summary>True when every pixel is pure black or pure white.</summary>
        public static bool IsBitonal(Bitmap bitmap)
        {
            foreach (int p in Read(bitmap))
            {
                int rgb = p & 0xFFFFFF;
                if (rgb != 0 && rgb != 0xFFFFFF)
                    return false;
            }
            return true;
        }

        public static bool IsGray(Bitmap bitmap)
        {
            foreach (int p in Read(bitmap))
            {
                int r = (p >> 16) & 255, g = (p >> 8) & 255, b = p & 255;
                if (r != g || g != b)
                    return false;
            }
            return true;
        }
    }
}
