// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRTableCell.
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
    /// <summary>A cell of a report table row; its width is its share (Weight) of the row.</summary>
    public class XRTableCell : XRLabel
    {
        public double Weight { get; set; } = 1d;
    }
}
