// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Office.Layout.LayoutUnits.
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

namespace DevExpress.Office.Layout
{
    /// <summary>Conversions between document layout units (used when rich text is laid out into pages).</summary>
    internal static class LayoutUnits
    {
        public static float PointsToHundredths(float points)
        {
            return points * 100f / 72f;
        }
    }
}
