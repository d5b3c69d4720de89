// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.ImagePlacement.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Where an image goes in a box for each size mode.</summary>
    internal static class ImagePlacement
    {
        public static RectangleF Place(Size image, RectangleF box, ImageSizeMode mode)
        {
            // Image pixels are taken at 96 per inch, i.e. 100/96 hundredths of an inch each.
            float w = image.Width * 100f / 96f, h = image.Height * 100f / 96f;
            switch (mode)
            {
                case ImageSizeMode.StretchImage:
                    return box;
                case ImageSizeMode.ZoomImage:
                case ImageSizeMode.Squeeze:
                case ImageSizeMode.Cover:
                    float k = Math.Min(box.Width / Math.Max(1f, w), box.Height / Math.Max(1f, h));
                    if (mode == ImageSizeMode.Squeeze) k = Math.Min(1f, k);
                    return new RectangleF(box.Left + (box.Width - w * k) / 2, box.Top + (box.Height - h * k) / 2, w * k, h * k);
                default:
                    return new RectangleF(box.Left, box.Top, w, h);
            }
        }
    }
}
