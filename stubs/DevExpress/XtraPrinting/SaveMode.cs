// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.SaveMode.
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
    /// <summary>How the preview picks the export file name.</summary>
    public enum SaveMode
    {
        UsingDefaultPath = 0,
        UsingSaveFileDialog = 1
    }
}
