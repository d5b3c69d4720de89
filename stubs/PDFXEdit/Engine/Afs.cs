// Stand-in for the PDF-XChange editor's file-system extension (IAFS_Inst, IAFS_FileSys): names are paths.
using System.IO;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class Afs : IAFS_Inst, IAFS_FileSys
    {
        public IAFS_FileSys DefaultFileSys { get { return this; } }

        public IAFS_Name StringToName(string path, int flags = 0, object baseName = null) { return new AfsName(this, path); }

        public string NameToString(IAFS_Name name, int flags = 0, object baseName = null) { return ((AfsName)name).Path; }

        /// <summary>Opens the file; flags with bit 1 (read) only open an existing file, others create it.</summary>
        public IAFS_File OpenFile(IAFS_Name name, int flags, object progress = null, object reserved = null)
        {
            string path = ((AfsName)name).Path;
            bool writing = (flags & 0x2) != 0 || (flags & 0x4) != 0;
            FileStream stream = writing ? new FileStream(path, FileMode.Create, FileAccess.ReadWrite) : new FileStream(path, FileMode.Open, FileAccess.Read);
            return new AfsFile(stream);
        }
    }
}
