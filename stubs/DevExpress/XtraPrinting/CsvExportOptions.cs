// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.CsvExportOptions.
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
    /// <summary>Settings of a CSV export.</summary>
    public class CsvExportOptions
    {
        public Encoding Encoding { get; set; } = Encoding.UTF8;
        public string Separator { get; set; } = ",";
        public bool QuoteStringsWithSeparators { get; set; } = true;
    }
}
