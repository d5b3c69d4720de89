// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Drawing.DXFontStyle.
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

namespace DevExpress.Drawing
{
    /// <summary>Font style flags of a report font (same values as System.Drawing.FontStyle).</summary>
    [Flags]
    public enum DXFontStyle
    {
        Regular = 0,
        Bold = 1,
        Italic = 2,
        Underline = 4,
        Strikeout = 8
    }
}
