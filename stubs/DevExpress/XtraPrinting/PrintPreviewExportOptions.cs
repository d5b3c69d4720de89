// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PrintPreviewExportOptions.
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
    /// <summary>How the preview window asks for and follows up an export.</summary>
    public class PrintPreviewExportOptions
    {
        public ActionAfterExport ActionAfterExport { get; set; } = ActionAfterExport.AskUser;
        public string DefaultFileName { get; set; } = "Document";
        public string DefaultDirectory { get; set; } = "";
        public SaveMode SaveMode { get; set; } = SaveMode.UsingSaveFileDialog;
        public bool ShowOptionsBeforeExport { get; set; } = true;
    }
}
