// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.SummaryRunning.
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
    /// <summary>The rows a summary counts: none, the current group, the page or the report.</summary>
    public enum SummaryRunning
    {
        None = 0,
        Group = 1,
        Page = 2,
        Report = 3
    }
}
