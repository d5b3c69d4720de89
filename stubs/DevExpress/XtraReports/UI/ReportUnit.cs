// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.ReportUnit.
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
    /// <summary>Measurement unit of a report's layout.</summary>
    public enum ReportUnit
    {
        HundredthsOfAnInch = 0,
        TenthsOfAMillimeter = 1,
        Pixels = 2
    }
}
