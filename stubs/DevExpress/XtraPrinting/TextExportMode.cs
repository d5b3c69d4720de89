// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.TextExportMode.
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

namespace DevExpress.XtraPrinting
{
    /// <summary>Whether spreadsheet exports write cell values or their display text.</summary>
    public enum TextExportMode
    {
        Value = 0,
        Text = 1
    }
}
