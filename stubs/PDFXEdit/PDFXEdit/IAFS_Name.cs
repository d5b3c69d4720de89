// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IAFS_Name: a file name in the editor's file system.
namespace PDFXEdit
{
    public interface IAFS_Name
    {
        IAFS_FileSys FileSys { get; }
    }
}
