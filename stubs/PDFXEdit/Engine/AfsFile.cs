// Stand-in for an open PDF-XChange editor file (IAFS_File): a file stream handed out as an IStream.
using System.IO;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class AfsFile : IAFS_File
    {
        public readonly Stream Stream;

        public AfsFile(Stream stream) { Stream = stream; }

        public IStream GetStream() { return new IStreamWrapper(Stream); }

        public void Close(int flags = 0, object a = null, object b = null) { Stream.Dispose(); }
    }
}
