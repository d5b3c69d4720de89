// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.BorderDashStyle.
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
    /// <summary>Line style of a control's border.</summary>
    public enum BorderDashStyle
    {
        Solid = 0,
        Dash = 1,
        Dot = 2,
        DashDot = 3,
        DashDotDot = 4,
        Double = 5,
        Inset = 6,
        Outset = 7
    }
}
