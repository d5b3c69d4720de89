// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PrintingSystemCommand.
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
    /// <summary>The preview commands whose buttons can be shown or hidden.</summary>
    public enum PrintingSystemCommand
    {
        None = 0,
        Open,
        Save,
        Print,
        PrintDirect,
        ExportFile,
        ExportPdf,
        ExportCsv,
        ExportTxt,
        ExportHtm,
        ExportXls,
        ExportXlsx,
        Zoom,
        ZoomIn,
        ZoomOut,
        ClosePreview
    }
}
