// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.MhtExportOptions.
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
    /// <summary>Settings of a web archive export.</summary>
    public class MhtExportOptions
    {
        public string CharacterSet { get; set; } = "utf-8";
        public bool RemoveSecondarySymbols { get; set; }
        public string Title { get; set; } = "Document";
    }
}
