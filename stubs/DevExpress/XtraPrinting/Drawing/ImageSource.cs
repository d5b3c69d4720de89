// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Drawing.ImageSource.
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

namespace DevExpress.XtraPrinting.Drawing
{
    /// <summary>The image of a picture box: a bitmap, or vector data (such as SVG text) kept as given.</summary>
    public class ImageSource
    {
        public ImageSource(Image image)
        {
            Image = image;
        }

        public ImageSource(string format, string data)
        {
            Format = format;
            Data = data;
            if (!string.Equals(format, "svg", StringComparison.OrdinalIgnoreCase) && !string.IsNullOrEmpty(data))
            {
                try
                {
                    Image = System.Drawing.Image.FromStream(new MemoryStream(Convert.FromBase64String(data)));
                }
                catch (FormatException)
                {
                }
                catch (ArgumentException)
                {
                }
            }
        }

        public Image Image { get; }
        internal string Format { get; }
        internal string Data { get; }
    }
}
