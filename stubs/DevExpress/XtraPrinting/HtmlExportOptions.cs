// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.HtmlExportOptions.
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
    /// <summary>Settings of an HTML export.</summary>
    public class HtmlExportOptions
    {
        public string CharacterSet { get; set; } = "utf-8";
        public bool RemoveSecondarySymbols { get; set; }
        public string Title { get; set; } = "Document";
    }
}
