// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IAFS_Inst: the editor's file-system extension.
namespace PDFXEdit
{
    public interface IAFS_Inst
    {
        IAFS_FileSys DefaultFileSys { get; }
    }
}
