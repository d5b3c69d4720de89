// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.Band.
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
    /// <summary>A horizontal strip of a report holding controls; printed once, per row, or per page by kind.</summary>
    public class Band : XRControl
    {
        public override float HeightF
        {
            get { return SizeF.Height; }
            set { SizeF = new SizeF(SizeF.Width, value); }
        }

        public bool Expanded { get; set; } = true;
    }
}
