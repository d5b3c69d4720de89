// Stand-in for the Windows Script Host's shortcut object: Save writes a Shell Link (.lnk) file (MS-SHLLINK: the
// header, a LinkInfo with the target as local base path, the description and icon location as Unicode strings).
using System;
using System.IO;
using System.Text;

namespace IWshRuntimeLibrary
{
    public class WshShortcut : IWshShortcut
    {
        private readonly string path;

        public WshShortcut(string path) { this.path = path; }

        public string FullName { get { return path; } }
        public string TargetPath { get; set; }
        public string Description { get; set; }
        public string IconLocation { get; set; }

        public void Save()
        {
            if (string.IsNullOrEmpty(TargetPath))
                throw new InvalidOperationException("The shortcut has no target.");
            const int HasLinkInfo = 0x2, HasName = 0x4, HasIconLocation = 0x40, IsUnicode = 0x80;
            int flags = HasLinkInfo | IsUnicode | (string.IsNullOrEmpty(Description) ? 0 : HasName) | (string.IsNullOrEmpty(IconLocation) ? 0 : HasIconLocation);
            string icon = IconLocation ?? "";
            int iconIndex = 0;
            int comma = icon.LastIndexOf(',');
            if (comma > 0 && int.TryParse(icon.Substring(comma + 1), out iconIndex))
                icon = icon.Substring(0, comma);
            using (var output = new BinaryWriter(File.Create(path)))
            {
                output.Write(0x4C);
                output.Write(new Guid("00021401-0000-0000-C000-000000000046").ToByteArray());
                output.Write(flags);
                output.Write(File.Exists(TargetPath) ? 0x20 : 0x10);
                output.Write(0L); output.Write(0L); output.Write(0L);
                output.Write(File.Exists(TargetPath) ? (int)Math.Min(int.MaxValue, new FileInfo(TargetPath).Length) : 0);
                output.Write(iconIndex);
                output.Write(1);
                output.Write((short)0); output.Write((short)0); output.Write(0); output.Write(0);
                // LinkInfo: header, a fixed-drive volume id without a label, the target, an empty suffix.
                byte[] basePath = Encoding.Default.GetBytes(TargetPath + "\0");
                int volumeSize = 0x11;
                int headerSize = 0x1C;
                int size = headerSize + volumeSize + basePath.Length + 1;
                output.Write(size);
                output.Write(headerSize);
                output.Write(1);
                output.Write(headerSize);
                output.Write(headerSize + volumeSize);
                output.Write(0);
                output.Write(headerSize + volumeSize + basePath.Length);
                output.Write(volumeSize); output.Write(3); output.Write(0); output.Write(0x10); output.Write((byte)0);
                output.Write(basePath);
                output.Write((byte)0);
                if (!string.IsNullOrEmpty(Description))
                    WriteString(output, Description);
                if (!string.IsNullOrEmpty(IconLocation))
                    WriteString(output, icon);
                output.Write(0);
            }
        }

        private static void WriteString(BinaryWriter output, string text)
        {
            output.Write((short)text.Length);
            output.Write(Encoding.Unicode.GetBytes(text));
        }
    }
}
