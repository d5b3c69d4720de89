// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRPrintableComponentContainer.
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
    /// <summary>Prints the rows a grid (or other printable component) shows as a table inside a band.</summary>
    public class XRPrintableComponentContainer : XRControl
    {
        public object PrintableComponent { get; set; }
    }
}
