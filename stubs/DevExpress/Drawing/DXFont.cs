// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Drawing.DXFont.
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
    /// <summary>A report font: family, size, style and unit; turns into a System.Drawing font to draw with.</summary>
    public class DXFont
    {
        public DXFont(string familyName, float size) : this(familyName, size, DXFontStyle.Regular, DXGraphicsUnit.Point) { }
        public DXFont(string familyName, float size, DXFontStyle style) : this(familyName, size, style, DXGraphicsUnit.Point) { }
        public DXFont(string familyName, float size, DXFontStyle style, DXGraphicsUnit unit)
        {
            Name = familyName;
            Size = size;
            Style = style;
            Unit = unit;
        }
        public DXFont(string familyName, float size, DXFontStyle style, DXGraphicsUnit unit, byte gdiCharSet) : this(familyName, size, style, unit) { }

        public string Name { get; }
        public float Size { get; }
        public DXFontStyle Style { get; }
        public DXGraphicsUnit Unit { get; }

        /// <summary>The size in points, whatever unit it was given in (pixels at 96 per inch).</summary>
        internal float SizeInPoints
        {
            get
            {
                switch (Unit)
                {
                    case DXGraphicsUnit.Pixel: return Size * 72f / 96f;
                    case DXGraphicsUnit.Inch: return Size * 72f;
                    case DXGraphicsUnit.Document: return Size * 72f / 300f;
                    case DXGraphicsUnit.Millimeter: return Size * 72f / 25.4f;
                    default: return Size;
                }
            }
        }

        internal Font ToFont()
        {
            return new Font(Name, SizeInPoints, (FontStyle)(int)Style, GraphicsUnit.Point);
        }
    }
}
