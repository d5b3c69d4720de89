// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.ImageSizeMode.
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

namespace DevExpress.XtraPrinting
{
    /// <summary>How an image fills a picture box.</summary>
    public enum ImageSizeMode
    {
        Normal = 0,
        StretchImage = 1,
        AutoSize = 2,
        ZoomImage = 3,
        Squeeze = 4,
        Cover = 5,
        Tile = 6
    }
}
