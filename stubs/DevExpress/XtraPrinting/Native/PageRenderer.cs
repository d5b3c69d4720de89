// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.PageRenderer.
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
    /// <summary>Draws built pages with GDI+ (preview, printing, image export).</summary>
    internal static class PageRenderer
    {
        /// <summary>The font sized in hundredths of an inch, to draw under a scale of one unit per hundredth.</summary>
        public static Font WorldFont(Font font)
        {
            Font f = font ?? Control.DefaultFont;
            return new Font(f.FontFamily, f.SizeInPoints * 100f / 72f, f.Style, GraphicsUnit.World);
        }

        /// <summary>Draws the page with its top-left corner at the graphics origin; one hundredth of an inch is
        /// drawn as <paramref name="scale"/> pixels.</summary>
        public static void Draw(Graphics g, Page page, float scale)
        {
            GraphicsState state = g.Save();
            g.PageUnit = GraphicsUnit.Pixel;
            g.ScaleTransform(scale, scale);
            g.FillRectangle(Brushes.White, 0, 0, page.PageSize.Width, page.PageSize.Height);
            foreach (PageItem item in page.Items)
                DrawItem(g, item);
            g.Restore(state);
        }

        private static void DrawItem(Graphics g, PageItem item)
        {
            RectangleF r = item.Bounds;
            switch (item.Kind)
            {
                case PageItemKind.Line:
                    using (Pen pen = new Pen(item.ForeColor, Math.Max(1f, item.LineWidth * 100f / 96f)))
                        g.DrawLine(pen, r.Left, r.Top + r.Height / 2, r.Right, r.Top + r.Height / 2);
                    return;
                case PageItemKind.Image:
                    if (item.BackColor.A > 0)
                        using (Brush b = new SolidBrush(item.BackColor)) g.FillRectangle(b, r);
                    if (item.Image != null)
                        g.DrawImage(item.Image, ImagePlacement.Place(item.Image.Size, item.TextBounds, item.Sizing));
                    DrawBorders(g, item);
                    return;
            }
            if (item.BackColor.A > 0)
                using (Brush b = new SolidBrush(item.BackColor)) g.FillRectangle(b, r);
            if (!string.IsNullOrEmpty(item.Text))
            {
                using (Font f = WorldFont(item.Font))
                using (Brush b = new SolidBrush(item.ForeColor))
                {
                    RectangleF tb = item.TextBounds;
                    List<string> lines = TextLayout.Wrap(item.Text, tb.Width, item.WordWrap, s => g.MeasureString(s, f, PointF.Empty, StringFormat.GenericTypographic).Width);
                    float lh = f.GetHeight(g);
                    float y = tb.Top;
                    float total = lh * lines.Count;
                    if (TextLayout.IsMiddle(item.Alignment)) y = tb.Top + (tb.Height - total) / 2;
                    else if (TextLayout.IsBottom(item.Alignment)) y = tb.Bottom - total;
                    GraphicsState st = g.Save();
                    g.IntersectClip(r);
                    foreach (string line in lines)
                    {
                        float w = g.MeasureString(line, f, PointF.Empty, StringFormat.GenericTypographic).Width;
                        float x = tb.Left;
                        if (TextLayout.IsRight(item.Alignment)) x = tb.Right - w;
                        else if (TextLayout.IsCenter(item.Alignment)) x = tb.Left + (tb.Width - w) / 2;
                        g.DrawString(line, f, b, x, y, StringFormat.GenericTypographic);
                        y += lh;
                    }
                    g.Restore(st);
                }
            }
            DrawBorders(g, item);
        }

        private static void DrawBorders(Graphics g, PageItem item)
        {
            if (item.Borders == BorderSide.None) return;
            RectangleF r = item.Bounds;
            using (Pen pen = new Pen(item.BorderColor, Math.Max(1f, item.BorderWidth * 100f / 96f)))
            {
                if ((item.Borders & BorderSide.Left) != 0) g.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom);
                if ((item.Borders & BorderSide.Top) != 0) g.DrawLine(pen, r.Left, r.Top, r.Right, r.Top);
                if ((item.Borders & BorderSide.Right) != 0) g.DrawLine(pen, r.Right, r.Top, r.Right, r.Bottom);
                if ((item.Borders & BorderSide.Bottom) != 0) g.DrawLine(pen, r.Left, r.Bottom, r.Right, r.Bottom);
            }
        }

        /// <summary>Renders a page to a bitmap at the given resolution.</summary>
        public static Bitmap ToBitmap(Page page, float dpi)
        {
            float scale = dpi / 100f;
            var bmp = new Bitmap(Math.Max(1, (int)Math.Ceiling(page.PageSize.Width * scale)), Math.Max(1, (int)Math.Ceiling(page.PageSize.Height * scale)));
            bmp.SetResolution(dpi, dpi);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
                g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
                Draw(g, page, scale);
            }
            return bmp;
        }
    }
}
