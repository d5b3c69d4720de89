// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.ImageExportOptions.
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
    /// <summary>Settings of an image export.</summary>
    public class ImageExportOptions
    {
        public System.Drawing.Imaging.ImageFormat Format { get; set; } = System.Drawing.Imaging.ImageFormat.Png;
        public int Resolution { get; set; } = 96;
    }
}
