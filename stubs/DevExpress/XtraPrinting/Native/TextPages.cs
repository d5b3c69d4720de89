// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.TextPages.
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
using DevExpress.Office.Layout;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Flows text (or rows of cells) onto Letter pages with one-inch margins.</summary>
    internal static class TextPages
    {
        public static void Build(PrintingSystem ps, string text, Font font)
        {
            ps.ClearDocument();
            SizeF size = ps.PageSettings.PageSize;
            var content = new RectangleF(100, 100, size.Width - 200, size.Height - 200);
            var flow = new PageFlow(ps, size, content);
            float lineHeight = LayoutUnits.PointsToHundredths(font.GetHeight(72f));
            using (Graphics g = Graphics.FromImage(new Bitmap(1, 1)))
            using (Font wf = PageRenderer.WorldFont(font))
            {
                g.PageUnit = GraphicsUnit.Pixel;
                foreach (string line in TextLayout.Wrap(text ?? "", content.Width, true, s => g.MeasureString(s, wf, PointF.Empty, StringFormat.GenericTypographic).Width))
                {
                    var block = new Block { Height = lineHeight };
                    var r = new RectangleF(0, 0, content.Width, lineHeight);
                    block.Items.Add(new PageItem { Kind = PageItemKind.Box, Text = line, Font = font, Bounds = r, TextBounds = r, WordWrap = false });
                    flow.Add(block);
                    ps.Rows.Add(new object[] { line });
                }
            }
            flow.Finish();
            ps.FinishDocument();
        }

        /// <summary>Rows of cells as a table across the page width, one sheet after the other.</summary>
        public static void BuildTable(PrintingSystem ps, IList<IList<object[]>> sheets, Font font)
        {
            ps.ClearDocument();
            SizeF size = ps.PageSettings.PageSize;
            var content = new RectangleF(100, 100, size.Width - 200, size.Height - 200);
            var flow = new PageFlow(ps, size, content);
            bool first = true;
            foreach (IList<object[]> rows in sheets)
            {
                if (rows.Count == 0) continue;
                if (!first) flow.NewPage();
                first = false;
                foreach (Block b in TableBuilder.Build(null, rows, content.Width, font, font, out Block header)) flow.Add(b);
            }
            flow.Finish();
            ps.FinishDocument();
        }
    }
}
