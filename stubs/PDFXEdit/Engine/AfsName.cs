// Stand-in for a PDF-XChange editor file name (IAFS_Name): a path.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class AfsName : IAFS_Name
    {
        private readonly Afs fileSys;
        public readonly string Path;

        public AfsName(Afs fileSys, string path)
        {
            this.fileSys = fileSys;
            Path = path;
        }

        public IAFS_FileSys FileSys { get { return fileSys; } }
    }
}
