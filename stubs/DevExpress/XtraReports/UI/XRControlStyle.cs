// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRControlStyle.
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
    /// <summary>A named set of appearance settings of a report.</summary>
    public class XRControlStyle : Component
    {
        public string Name { get; set; }
        public Color BackColor { get; set; } = Color.Empty;
        public DevExpress.XtraPrinting.BorderDashStyle BorderDashStyle { get; set; }
        public float BorderWidth { get; set; } = 1f;
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
    }
}
