// Stand-in helper for GdPicture's image operations, done with System.Drawing on 32-bit ARGB pixels.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;

namespace GdPictureStandIn
{
    public static class ImageOps
    {
        private static Bitmap Map(Bitmap source, Func<int, int> pixel)
        {
            int[] data = Pixels.Read(source);
            for (int i = 0; i < data.Length; i++)
                data[i] = pixel(data[i]);
            var result = new Bitmap(source.Width, source.Height, PixelFormat.Format32bppArgb);
            Pixels.SameResolution(source, result);
            Pixels.Write(result, data);
            return result;
        }

        private static int Argb(int a, int r, int g, int b)
        {
            return (a << 24) | (Clamp(r) << 16) | (Clamp(g) << 8) | Clamp(b);
        }

        private static int Clamp(int v) { return v < 0 ? 0 : v > 255 ? 255 : v; }
        private static int Clamp(double v) { return Clamp((int)Math.Round(v)); }

        public static Bitmap Threshold(Bitmap source, int level)
        {
            return Map(source, p => Pixels.Luma(p) < level ? unchecked((int)0xFF000000) : -1);
        }

        public static Bitmap Gray(Bitmap source)
        {
            return Map(source, p => { int l = Pixels.Luma(p); return Argb(255, l, l, l); });
        }

        public static Bitmap Negative(Bitmap source)
        {
            return Map(source, p => (int)(p & 0xFF000000) | (~p & 0xFFFFFF));
        }

        /// <summary>Brightness in percent (-100..100) added to each channel.</summary>
        public static Bitmap Brightness(Bitmap source, int percent)
        {
            int add = percent * 255 / 100;
            return Map(source, p => Argb((p >> 24) & 255, ((p >> 16) & 255) + add, ((p >> 8) & 255) + add, (p & 255) + add));
        }

        /// <summary>Contrast in percent (-100..100) around the middle grey.</summary>
        public static Bitmap Contrast(Bitmap source, int percent)
        {
            double f = (100.0 + percent) / 100.0;
            f *= f;
            return Map(source, p => Argb((p >> 24) & 255, Clamp(((((p >> 16) & 255) - 128) * f) + 128), Clamp(((((p >> 8) & 255) - 128) * f) + 128), Clamp((((p & 255) - 128) * f) + 128)));
        }

        /// <summary>Gamma in percent (-100..100): positive lightens.</summary>
        public static Bitmap Gamma(Bitmap source, int percent)
        {
            double gamma = Math.Pow(2.0, -percent / 50.0);
            var table = new int[256];
            for (int i = 0; i < 256; i++)
                table[i] = Clamp(255.0 * Math.Pow(i / 255.0, gamma));
            return Map(source, p => Argb((p >> 24) & 255, table[(p >> 16) & 255], table[(p >> 8) & 255], table[p & 255]));
        }

        /// <summary>Red, green and blue each shifted by a percentage (-100..100) of their range.</summary>
        public static Bitmap AdjustRgb(Bitmap source, int red, int green, int blue)
        {
            int r = red * 255 / 100, g = green * 255 / 100, b = blue * 255 / 100;
            return Map(source, p => Argb((p >> 24) & 255, ((p >> 16) & 255) + r, ((p >> 8) & 255) + g, (p & 255) + b));
        }

        public static Bitmap Crop(Bitmap source, int left, int top, int width, int height)
        {
            var area = Rectangle.Intersect(new Rectangle(left, top, width, height), new Rectangle(0, 0, source.Width, source.Height));
            if (area.Width <= 0 || area.Height <= 0)
                throw new ArgumentException("The area lies outside the image.");
            var result = new Bitmap(area.Width, area.Height, PixelFormat.Format32bppArgb);
            Pixels.SameResolution(source, result);
            using (Graphics g = Graphics.FromImage(result))
                g.DrawImage(source, new Rectangle(0, 0, area.Width, area.Height), area, GraphicsUnit.Pixel);
            return result;
        }

        /// <summary>Cuts away the plain border (the colour of the top-left pixel) around the content.</summary>
        public static Bitmap CropBorders(Bitmap source)
        {
            int[] data = Pixels.Read(source);
            int w = source.Width, h = source.Height, border = Pixels.Luma(data[0]);
            Func<int, int, bool> content = (x, y) => Math.Abs(Pixels.Luma(data[y * w + x]) - border) > 40;
            int top = 0, bottom = h - 1, left = 0, right = w - 1;
            while (top < h && !Row(content, top, w)) top++;
            if (top == h)
                return (Bitmap)source.Clone();
            while (bottom > top && !Row(content, bottom, w)) bottom--;
            while (left < w && !Column(content, left, top, bottom)) left++;
            while (right > left && !Column(content, right, top, bottom)) right--;
            return Crop(source, left, top, right - left + 1, bottom - top + 1);
        }

        private static bool Row(Func<int, int, bool> content, int y, int w)
        {
            for (int x = 0; x < w; x++) if (content(x, y)) return true;
            return false;
        }

        private static bool Column(Func<int, int, bool> content, int x, int top, int bottom)
        {
            for (int y = top; y <= bottom; y++) if (content(x, y)) return true;
            return false;
        }

        /// <summary>Rotates by any angle (degrees, clockwise) on a white ground, the canvas grown to fit.</summary>
        public static Bitmap RotateAngle(Bitmap source, double degrees)
        {
            double rad = degrees * Math.PI / 180;
            double c = Math.Abs(Math.Cos(rad)), s = Math.Abs(Math.Sin(rad));
            int w = (int)Math.Ceiling(source.Width * c + source.Height * s), h = (int)Math.Ceiling(source.Width * s + source.Height * c);
            var result = new Bitmap(w, h, PixelFormat.Format32bppArgb);
            Pixels.SameResolution(source, result);
            using (Graphics g = Graphics.FromImage(result))
            {
                g.Clear(Color.White);
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.TranslateTransform(w / 2f, h / 2f);
                g.RotateTransform((float)degrees);
                g.DrawImage(source, -source.Width / 2f, -source.Height / 2f, source.Width, source.Height);
            }
            return result;
        }

        /// <summary>The skew angle (-5..5 degrees) at which the rows of dark pixels line up best.</summary>
        public static double SkewAngle(Bitmap source)
        {
            double scale = Math.Min(1.0, 600.0 / Math.Max(source.Width, source.Height));
            using (var small = new Bitmap(source, Math.Max(1, (int)(source.Width * scale)), Math.Max(1, (int)(source.Height * scale))))
            {
                int[] data = Pixels.Read(small);
                int w = small.Width, h = small.Height;
                double best = 0, bestScore = -1;
                for (double angle = -5; angle <= 5.001; angle += 0.25)
                {
                    double t = Math.Tan(angle * Math.PI / 180);
                    var rows = new int[h * 2];
                    for (int y = 0; y < h; y++)
                        for (int x = 0; x < w; x++)
                            if (Pixels.Luma(data[y * w + x]) < 128)
                            {
                                int r = y + (int)Math.Round((x - w / 2) * t) + h / 2;
                                if (r >= 0 && r < rows.Length) rows[r]++;
                            }
                    double score = 0;
                    foreach (int n in rows) score += (double)n * n;
                    if (score > bestScore) { bestScore = score; best = angle; }
                }
                return best;
            }
        }

        /// <summary>3x3 median of the brightness: lone specks vanish.</summary>
        public static Bitmap Despeckle(Bitmap source)
        {
            return Neighbourhood(source, values => { Array.Sort(values); return values[4]; });
        }

        /// <summary>Dark areas grow (3x3 minimum).</summary>
        public static Bitmap Dilate(Bitmap source)
        {
            return Neighbourhood(source, values => { int m = 255; foreach (int v in values) m = Math.Min(m, v); return m; });
        }

        /// <summary>Dark areas shrink (3x3 maximum).</summary>
        public static Bitmap Erode(Bitmap source)
        {
            return Neighbourhood(source, values => { int m = 0; foreach (int v in values) m = Math.Max(m, v); return m; });
        }

        private static Bitmap Neighbourhood(Bitmap source, Func<int[], int> pick)
        {
            int w = source.Width, h = source.Height;
            int[] data = Pixels.Read(source), result = new int[data.Length];
            var values = new int[9];
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                {
                    int n = 0;
                    for (int dy = -1; dy <= 1; dy++)
                        for (int dx = -1; dx <= 1; dx++)
                            values[n++] = Pixels.Luma(data[Math.Min(h - 1, Math.Max(0, y + dy)) * w + Math.Min(w - 1, Math.Max(0, x + dx))]);
                    int l = pick(values);
                    result[y * w + x] = Argb(255, l, l, l);
                }
            var bitmap = new Bitmap(w, h, PixelFormat.Format32bppArgb);
            Pixels.SameResolution(source, bitmap);
            Pixels.Write(bitmap, result);
            return bitmap;
        }

        /// <summary>
        /// True when the share of pixels that differ from the page's background stays under
        /// (100 - confidence) percent of the page, e.g. confidence 99.5 allows 0.5% marks.
        /// </summary>
        public static bool IsBlank(Bitmap source, float confidence)
        {
            int[] data = Pixels.Read(source);
            long sum = 0;
            foreach (int p in data) sum += Pixels.Luma(p);
            int background = (int)(sum / Math.Max(1, data.Length));
            int marks = 0;
            foreach (int p in data)
                if (Math.Abs(Pixels.Luma(p) - background) > 64) marks++;
            return marks * 100.0 / Math.Max(1, data.Length) <= 100.0 - confidence;
        }

        public static Bitmap Thumbnail(Bitmap source, int width, int height, Color background)
        {
            var result = new Bitmap(Math.Max(1, width), Math.Max(1, height), PixelFormat.Format32bppArgb);
            double scale = Math.Min((double)width / source.Width, (double)height / source.Height);
            int w = Math.Max(1, (int)(source.Width * scale)), h = Math.Max(1, (int)(source.Height * scale));
            using (Graphics g = Graphics.FromImage(result))
            {
                g.Clear(background);
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.DrawImage(source, (width - w) / 2, (height - h) / 2, w, h);
            }
            return result;
        }
    }
}
