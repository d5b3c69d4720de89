// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.BrickAlignment.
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
    /// <summary>Vertical placement of page header/footer text.</summary>
    public enum BrickAlignment
    {
        None = 0,
        Near = 1,
        Center = 2,
        Far = 3
    }
}
