// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Drawing.DXGraphicsUnit.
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
    /// <summary>Unit of a report font size (same values as System.Drawing.GraphicsUnit).</summary>
    public enum DXGraphicsUnit
    {
        World = 0,
        Display = 1,
        Pixel = 2,
        Point = 3,
        Inch = 4,
        Document = 5,
        Millimeter = 6
    }
}
