// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRShape.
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
    /// <summary>A shape (rectangle) of a report, filled with its back color.</summary>
    public class XRShape : XRControl
    {
        public DevExpress.XtraPrinting.Shape.ShapeRectangle Shape { get; set; }
        public float LineWidth { get; set; } = 1f;
    }
}
