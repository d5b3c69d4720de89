// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.ActionAfterExport.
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
    /// <summary>What the preview does after it has written an export file.</summary>
    public enum ActionAfterExport
    {
        AskUser = 0,
        Open = 1,
        None = 2
    }
}
