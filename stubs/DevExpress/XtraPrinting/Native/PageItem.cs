// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.PageItem.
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

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>One thing drawn on a page: a text box (with background and borders), a line or an image.
    /// Coordinates are hundredths of an inch from the page's top-left corner.</summary>
    internal class PageItem
    {
        public PageItemKind Kind;
        public RectangleF Bounds;
        public string Text;
        public Font Font;
        public Color ForeColor = Color.Black;
        public Color BackColor = Color.Transparent;
        public Color BorderColor = Color.Black;
        public BorderSide Borders;
        public float BorderWidth = 1f;
        public TextAlignment Alignment = TextAlignment.TopLeft;
        public bool WordWrap = true;
        public RectangleF TextBounds;
        public Image Image;
        public ImageSizeMode Sizing;
        public float LineWidth = 1f;
        /// <summary>For PageInfo items: the format with {0} page number and {1} page count.</summary>
        public string Format;

        public PageItem Clone()
        {
            return (PageItem)MemberwiseClone();
        }

        public PageItem Offset(float dx, float dy)
        {
            PageItem c = Clone();
            c.Bounds.Offset(dx, dy);
            c.TextBounds.Offset(dx, dy);
            return c;
        }
    }
}
