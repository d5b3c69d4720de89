// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.ValueSuppressType.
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
    /// <summary>What a label does when its bound value is empty.</summary>
    public enum ValueSuppressType
    {
        Leave = 0,
        Suppress = 1,
        SuppressAndShrink = 2,
        MergeByValue = 3
    }
}
