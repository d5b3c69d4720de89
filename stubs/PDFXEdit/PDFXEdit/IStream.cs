// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IStream: a COM stream of bytes (the editor reads and writes documents and images through it).
namespace PDFXEdit
{
    public interface IStream
    {
        int Read(byte[] buffer, int count);
        void Write(byte[] buffer, int count);
        long Seek(long offset, int origin);
    }
}
