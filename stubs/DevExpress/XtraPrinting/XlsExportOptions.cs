// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.XlsExportOptions.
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
    /// <summary>Settings of an .xls export.</summary>
    public class XlsExportOptions
    {
        public bool ShowGridLines { get; set; }
        public string SheetName { get; set; } = "Sheet";
        public TextExportMode TextExportMode { get; set; } = TextExportMode.Value;
    }
}
