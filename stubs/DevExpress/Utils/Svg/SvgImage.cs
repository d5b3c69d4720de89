// Stand-in for the DevExpress WinForms suite (not served by any registry): SvgImage.
using System;
using System.IO;

namespace DevExpress.Utils.Svg
{
    /// <summary>A vector image as kept in resources (its SVG text). Controls keep it; the stand-in draws bitmaps only.</summary>
    [Serializable]
    public class SvgImage
    {
        public SvgImage() { }
        public SvgImage(Stream stream) { using (var r = new StreamReader(stream)) Source = r.ReadToEnd(); }
        public string Source { get; set; } = "";
        public static SvgImage FromFile(string path) { using (var s = File.OpenRead(path)) return new SvgImage(s); }
        public static SvgImage FromStream(Stream stream) => new SvgImage(stream);
    }
}
