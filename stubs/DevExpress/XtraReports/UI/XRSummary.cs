// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRSummary.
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
    /// <summary>Makes a label's bound value a summary over the rows of its group or of the report.</summary>
    public class XRSummary
    {
        public SummaryRunning Running { get; set; } = SummaryRunning.None;
    }
}
