// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRColumnSortOrder.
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
    /// <summary>Sort order of a group field.</summary>
    public enum XRColumnSortOrder
    {
        None = 0,
        Ascending = 1,
        Descending = 2
    }
}
