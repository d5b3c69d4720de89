// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.BottomMarginBand.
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
    /// <summary>Printed inside the bottom margin of every page.</summary>
    public class BottomMarginBand : Band
    {
    }
}
