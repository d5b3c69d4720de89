// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.TextLayout.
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
    /// <summary>Breaks text into lines that fit a width, for any measuring device (GDI+ or PDF).</summary>
    internal static class TextLayout
    {
        public static List<string> Wrap(string text, float width, bool wordWrap, Func<string, float> measure)
        {
            var lines = new List<string>();
            foreach (string para in (text ?? "").Replace("\r\n", "\n").Replace('\r', '\n').Split('\n'))
            {
                if (!wordWrap || width <= 0 || measure(para) <= width)
                {
                    lines.Add(para);
                    continue;
                }
                string line = "";
                foreach (string word in para.Split(' '))
                {
                    string candidate = line.Length == 0 ? word : line + " " + word;
                    if (measure(candidate) <= width || line.Length == 0 && word.Length == 0)
                    {
                        line = candidate;
                        continue;
                    }
                    if (line.Length > 0)
                        lines.Add(line);
                    line = word;
                    // A single word wider than the box is cut by characters.
                    while (line.Length > 1 && measure(line) > width)
                    {
                        int n = line.Length - 1;
                        while (n > 1 && measure(line.Substring(0, n)) > width) n--;
                        lines.Add(line.Substring(0, n));
                        line = line.Substring(n);
                    }
                }
                lines.Add(line);
            }
            return lines;
        }

        public static bool IsRight(TextAlignment a)
        {
            return a == TextAlignment.TopRight || a == TextAlignment.MiddleRight || a == TextAlignment.BottomRight;
        }

        public static bool IsCenter(TextAlignment a)
        {
            return a == TextAlignment.TopCenter || a == TextAlignment.MiddleCenter || a == TextAlignment.BottomCenter;
        }

        public static bool IsMiddle(TextAlignment a)
        {
            return a == TextAlignment.MiddleLeft || a == TextAlignment.MiddleCenter || a == TextAlignment.MiddleRight || a == TextAlignment.MiddleJustify;
        }

        public static bool IsBottom(TextAlignment a)
        {
            return a == TextAlignment.BottomLeft || a == TextAlignment.BottomCenter || a == TextAlignment.BottomRight || a == TextAlignment.BottomJustify;
        }

        private static readonly Bitmap measureBitmap = new Bitmap(1, 1);

        /// <summary>Height in hundredths of an inch that text needs in a box of the given width.</summary>
        public static float MeasureHeight(string text, Font font, float width, bool wordWrap)
        {
            lock (measureBitmap)
            {
                using (Graphics g = Graphics.FromImage(measureBitmap))
                using (Font f = PageRenderer.WorldFont(font))
                {
                    g.PageUnit = GraphicsUnit.Pixel;
                    List<string> lines = Wrap(text, width, wordWrap, s => g.MeasureString(s, f, PointF.Empty, StringFormat.GenericTypographic).Width);
                    return lines.Count * f.GetHeight(g);
                }
            }
        }

        /// <summary>Width in hundredths of an inch of one line of text.</summary>
        public static float MeasureWidth(string text, Font font)
        {
            lock (measureBitmap)
            {
                using (Graphics g = Graphics.FromImage(measureBitmap))
                using (Font f = PageRenderer.WorldFont(font))
                {
                    g.PageUnit = GraphicsUnit.Pixel;
                    return g.MeasureString(text ?? "", f, PointF.Empty, StringFormat.GenericTypographic).Width;
                }
            }
        }
    }
}
