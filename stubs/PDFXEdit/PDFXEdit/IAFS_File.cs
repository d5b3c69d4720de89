// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IAFS_File: an open file of the editor's file system.
namespace PDFXEdit
{
    public interface IAFS_File
    {
        IStream GetStream();
        void Close(int flags = 0, object a = null, object b = null);
    }
}
