// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.TableBuilder.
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
    /// <summary>Lays out a table (captions and rows) across a width: a header block and one block per row.</summary>
    internal static class TableBuilder
    {
        /// <summary>Without captions (null) the table has no header row.</summary>
        public static List<Block> Build(IList<string> captions, IList<object[]> rows, float width, Font font, Font headerFont, out Block header)
        {
            int n = captions?.Count ?? (rows.Count == 0 ? 0 : rows.Max(r => r.Length));
            var widths = new float[n];
            for (int c = 0; c < n; c++)
            {
                float w = captions == null ? 0 : TextLayout.MeasureWidth(captions[c], headerFont);
                foreach (object[] row in rows.Take(200))
                    w = Math.Max(w, Math.Min(300f, TextLayout.MeasureWidth(DataOutput.Text(c < row.Length ? row[c] : null), font)));
                widths[c] = w + 10f;
            }
            float sum = widths.Sum();
            if (sum > 0)
                for (int c = 0; c < n; c++) widths[c] = widths[c] * width / sum;

            header = captions == null ? null : Row(captions.Cast<object>().ToArray(), widths, headerFont, Color.FromArgb(230, 230, 230));
            var blocks = new List<Block>();
            foreach (object[] row in rows)
                blocks.Add(Row(row, widths, font, Color.Transparent));
            return blocks;
        }

        private static Block Row(object[] values, float[] widths, Font font, Color back)
        {
            var block = new Block();
            float x = 0, h = 0;
            var cells = new List<PageItem>();
            for (int c = 0; c < widths.Length; c++)
            {
                string text = DataOutput.Text(c < values.Length ? values[c] : null);
                var bounds = new RectangleF(x, 0, widths[c], 0);
                var item = new PageItem
                {
                    Kind = PageItemKind.Box,
                    Text = text,
                    Font = font,
                    BackColor = back,
                    BorderColor = Color.Gray,
                    Borders = BorderSide.All,
                    Alignment = TextAlignment.MiddleLeft,
                    Bounds = bounds
                };
                h = Math.Max(h, TextLayout.MeasureHeight(text, font, widths[c] - 6f, true) + 6f);
                cells.Add(item);
                x += widths[c];
            }
            foreach (PageItem item in cells)
            {
                item.Bounds.Height = h;
                item.TextBounds = new RectangleF(item.Bounds.X + 3f, 3f, item.Bounds.Width - 6f, h - 6f);
                block.Items.Add(item);
            }
            block.Height = h;
            return block;
        }
    }
}
