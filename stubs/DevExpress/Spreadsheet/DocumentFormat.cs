// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Spreadsheet.DocumentFormat.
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

namespace DevExpress.Spreadsheet
{
    /// <summary>File formats a workbook is loaded from or saved as (Xlsx is OpenXml).</summary>
    public enum DocumentFormat
    {
        Undefined = 0,
        OpenXml = 1,
        Xlsx = 1,
        Xlsm = 2,
        Xls = 3,
        Csv = 4
    }
}
