// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.SystemFontResolver.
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
using PdfSharp.Fonts;
using System.Diagnostics;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Finds TrueType files for PDFsharp: through fontconfig (fc-match) where it exists, else in the
    /// Windows fonts folder; unknown families fall back to the closest font the system offers.</summary>
    internal class SystemFontResolver : IFontResolver
    {
        private static readonly object gate = new object();
        private static readonly Dictionary<string, string> files = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Makes PDFsharp use this resolver unless another one was set first.</summary>
        public static void Install()
        {
            lock (gate)
            {
                if (GlobalFontSettings.FontResolver == null)
                    GlobalFontSettings.FontResolver = new SystemFontResolver();
            }
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        {
            string key = familyName + "|" + (isBold ? "b" : "") + (isItalic ? "i" : "");
            lock (gate)
            {
                if (!files.ContainsKey(key))
                    files[key] = Find(familyName, isBold, isItalic);
            }
            return files[key] == null ? null : new FontResolverInfo(key);
        }

        public byte[] GetFont(string faceName)
        {
            string file;
            lock (gate)
                files.TryGetValue(faceName, out file);
            return file == null ? null : File.ReadAllBytes(file);
        }

        private static string Find(string family, bool bold, bool italic)
        {
            string style = bold && italic ? "Bold Italic" : bold ? "Bold" : italic ? "Italic" : "Regular";
            try
            {
                var psi = new ProcessStartInfo("fc-match", "-f %{file} \"" + family.Replace("\"", "") + ":style=" + style + "\"")
                {
                    UseShellExecute = false,
                    RedirectStandardOutput = true,
                    CreateNoWindow = true
                };
                using (Process p = Process.Start(psi))
                {
                    string path = p.StandardOutput.ReadToEnd().Trim();
                    p.WaitForExit(5000);
                    if (path.Length > 0 && File.Exists(path) && !path.EndsWith(".pfb", StringComparison.OrdinalIgnoreCase))
                        return path;
                }
            }
            catch (Exception)
            {
                // No fontconfig on this system: look in the Windows fonts folder below.
            }
            string dir = Environment.GetFolderPath(Environment.SpecialFolder.Fonts);
            if (string.IsNullOrEmpty(dir) || !Directory.Exists(dir)) return null;
            string stem = family.Replace(" ", "").ToLowerInvariant();
            string suffix = bold && italic ? "bi" : bold ? "bd" : italic ? "i" : "";
            string[] all = Directory.GetFiles(dir, "*.ttf");
            return all.FirstOrDefault(f => Path.GetFileNameWithoutExtension(f).ToLowerInvariant() == stem + suffix)
                ?? all.FirstOrDefault(f => Path.GetFileNameWithoutExtension(f).ToLowerInvariant() == stem)
                ?? all.FirstOrDefault(f => Path.GetFileNameWithoutExtension(f).ToLowerInvariant() == "arial")
                ?? all.FirstOrDefault();
        }
    }
}
