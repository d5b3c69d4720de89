// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRPageInfo.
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
    /// <summary>Prints the page number and page count through its format ("Page {0} of {1}").</summary>
    public class XRPageInfo : XRLabel
    {
        public XRPageInfo()
        {
            TextFormatString = "{0}";
        }
    }
}
