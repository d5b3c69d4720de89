// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PaddingInfo.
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
    /// <summary>Inner spacing of a report control, in units of Dpi per inch.</summary>
    public struct PaddingInfo
    {
        public PaddingInfo(float left, float right, float top, float bottom, float dpi)
        {
            Left = left;
            Right = right;
            Top = top;
            Bottom = bottom;
            Dpi = dpi;
        }
        public float Left { get; set; }
        public float Right { get; set; }
        public float Top { get; set; }
        public float Bottom { get; set; }
        public float Dpi { get; set; }

        /// <summary>The four sides in hundredths of an inch.</summary>
        internal RectangleF Deflate(RectangleF r)
        {
            float k = Dpi > 0 ? 100f / Dpi : 1f;
            return new RectangleF(r.X + Left * k, r.Y + Top * k, Math.Max(0, r.Width - (Left + Right) * k), Math.Max(0, r.Height - (Top + Bottom) * k));
        }
    }
}
