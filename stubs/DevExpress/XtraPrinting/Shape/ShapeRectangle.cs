// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Shape.ShapeRectangle.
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

namespace DevExpress.XtraPrinting.Shape
{
    /// <summary>A rectangle drawn by a report shape control.</summary>
    public class ShapeRectangle
    {
    }
}
