// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PageHeaderFooter.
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
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraPrinting
{
    /// <summary>Page header and footer of a link's document.</summary>
    public class PageHeaderFooter
    {
        public PageHeaderArea Header { get; } = new PageHeaderArea();
        public PageFooterArea Footer { get; } = new PageFooterArea();

        /// <summary>The area's three texts as a block across the width; empty when the area has no text.</summary>
        internal static Block AreaBlock(PageArea area, float width)
        {
            var block = new Block();
            if (area.Content.Count == 0) return block;
            var aligns = new[] { TextAlignment.TopLeft, TextAlignment.TopCenter, TextAlignment.TopRight };
            if (area.LineAlignment == BrickAlignment.Center) aligns = new[] { TextAlignment.MiddleLeft, TextAlignment.MiddleCenter, TextAlignment.MiddleRight };
            else if (area.LineAlignment == BrickAlignment.Far) aligns = new[] { TextAlignment.BottomLeft, TextAlignment.BottomCenter, TextAlignment.BottomRight };
            float h = 0;
            for (int i = 0; i < area.Content.Count && i < 3; i++)
                h = Math.Max(h, TextLayout.MeasureHeight(area.Content[i], area.Font, width, true));
            for (int i = 0; i < area.Content.Count && i < 3; i++)
            {
                var r = new RectangleF(0, 0, width, h);
                block.Items.Add(new PageItem { Kind = PageItemKind.Box, Text = area.Content[i], Font = area.Font, Alignment = aligns[i], Bounds = r, TextBounds = r });
            }
            block.Height = h + 10f;
            return block;
        }
    }
}
