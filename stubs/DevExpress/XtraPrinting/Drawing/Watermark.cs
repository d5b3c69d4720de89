// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Drawing.Watermark.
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
    /// <summary>A page watermark; the files give none a text or picture, so it prints nothing.</summary>
    public class Watermark
    {
        public string Id { get; set; }
    }
}
