// Stand-in for the IStream wrapper the PDF-XChange editor's samples give .NET code (IStreamWrapper, in no
// namespace, as the client names it without importing one): a .NET stream seen as the editor's IStream.
using System.IO;

public class IStreamWrapper : PDFXEdit.IStream
{
    public readonly Stream Stream;

    public IStreamWrapper(Stream stream) { Stream = stream; }

    public int Read(byte[] buffer, int count) { return Stream.Read(buffer, 0, count); }

    public void Write(byte[] buffer, int count) { Stream.Write(buffer, 0, count); }

    public long Seek(long offset, int origin) { return Stream.Seek(offset, (SeekOrigin)origin); }
}
