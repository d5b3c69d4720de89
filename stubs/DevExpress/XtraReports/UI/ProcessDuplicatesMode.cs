// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.ProcessDuplicatesMode.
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
    /// <summary>What a label does when its value repeats the one printed just before.</summary>
    public enum ProcessDuplicatesMode
    {
        Leave = 0,
        Suppress = 1,
        SuppressAndShrink = 2,
        Merge = 3
    }
}
