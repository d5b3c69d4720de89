// Stand-in helper for GdPicture's hole punch removal: round dark blobs lying wholly in a page margin are painted
// over with the paper colour around them.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;

namespace GdPictureStandIn
{
    public static class HolePunch
    {
        // margins: 1 left, 2 right, 4 top, 8 bottom (GdPicture.HolePunchMargins).
        public static Bitmap Remove(Bitmap source, int margins)
        {
            int w = source.Width, h = source.Height;
            int[] data = Pixels.Read(source);
            var dark = new bool[data.Length];
            for (int i = 0; i < data.Length; i++)
            {
                int p = data[i];
                dark[i] = ((p >> 16 & 255) * 299 + (p >> 8 & 255) * 587 + (p & 255) * 114) / 1000 < 110;
            }
            int bandX = w * 12 / 100, bandY = h * 12 / 100;
            int minD = Math.Max(4, Math.Min(w, h) / 100), maxD = Math.Max(minD + 1, Math.Min(w, h) * 8 / 100);
            var seen = new bool[data.Length];
            var queue = new Queue<int>();
            var holes = new List<Rectangle>();
            for (int start = 0; start < data.Length; start++)
            {
                if (!dark[start] || seen[start]) continue;
                int count = 0, left = w, top = h, right = -1, bottom = -1;
                seen[start] = true;
                queue.Enqueue(start);
                while (queue.Count > 0)
                {
                    int i = queue.Dequeue(), x = i % w, y = i / w;
                    count++;
                    left = Math.Min(left, x); right = Math.Max(right, x); top = Math.Min(top, y); bottom = Math.Max(bottom, y);
                    foreach (int n in new[] { x > 0 ? i - 1 : -1, x < w - 1 ? i + 1 : -1, y > 0 ? i - w : -1, y < h - 1 ? i + w : -1 })
                        if (n >= 0 && dark[n] && !seen[n]) { seen[n] = true; queue.Enqueue(n); }
                }
                int bw = right - left + 1, bh = bottom - top + 1;
                if (bw < minD || bh < minD || bw > maxD || bh > maxD) continue;
                double ratio = (double)bw / bh, fill = (double)count / (bw * bh);
                if (ratio < 0.7 || ratio > 1.4 || fill < 0.6 || fill > 0.95) continue;
                bool inMargin = ((margins & 1) != 0 && right < bandX) || ((margins & 2) != 0 && left > w - bandX)
                    || ((margins & 4) != 0 && bottom < bandY) || ((margins & 8) != 0 && top > h - bandY);
                if (inMargin) holes.Add(new Rectangle(left, top, bw, bh));
            }
            var result = new Bitmap(w, h, PixelFormat.Format32bppArgb);
            Pixels.SameResolution(source, result);
            Pixels.Write(result, data);
            using (Graphics g = Graphics.FromImage(result))
                foreach (Rectangle r in holes)
                {
                    Rectangle around = Rectangle.Inflate(r, 3, 3);
                    around.Intersect(new Rectangle(0, 0, w, h));
                    using (var brush = new SolidBrush(Paper(data, w, around)))
                        g.FillRectangle(brush, around);
                }
            return result;
        }

        // The commonest light colour on the edge of the area.
        private static Color Paper(int[] data, int w, Rectangle r)
        {
            long red = 0, green = 0, blue = 0, n = 0;
            for (int x = r.Left; x < r.Right; x++)
                foreach (int y in new[] { r.Top, r.Bottom - 1 })
                {
                    int p = data[y * w + x];
                    if (((p >> 16 & 255) + (p >> 8 & 255) + (p & 255)) / 3 < 110) continue;
                    red += p >> 16 & 255; green += p >> 8 & 255; blue += p & 255; n++;
                }
            return n == 0 ? Color.White : Color.FromArgb((int)(red / n), (int)(green / n), (int)(blue / n));
        }
    }
}
