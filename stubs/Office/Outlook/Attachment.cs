// Stand-in for Microsoft.Office.Interop.Outlook.Attachment: a file attached to an item, saved with
// SaveAsFile.
using System.IO;

namespace Microsoft.Office.Interop.Outlook
{
    public class Attachment
    {
        private readonly byte[] data;

        public Attachment(string fileName, byte[] data, int index)
        {
            FileName = fileName ?? "";
            this.data = data ?? new byte[0];
            Index = index;
        }

        public string FileName { get; }
        /// <summary>
        /// It is always FileName here, while Outlook's DisplayName can be set apart from it.
        /// </summary>
        public string DisplayName => FileName;
        public int Index { get; }
        public int Size => data.Length;
        internal byte[] Data => data;

        public void SaveAsFile(string Path)
        {
            File.WriteAllBytes(Path, data);
        }
    }
}
