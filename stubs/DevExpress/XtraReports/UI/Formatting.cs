// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.Formatting.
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
    /// <summary>The appearance a formatting rule applies.</summary>
    public class Formatting
    {
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
    }
}
