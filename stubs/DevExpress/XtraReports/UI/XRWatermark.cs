// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRWatermark.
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

namespace DevExpress.XtraReports.UI
{
    /// <summary>A watermark of a report.</summary>
    public class XRWatermark : DevExpress.XtraPrinting.Drawing.Watermark
    {
    }
}
