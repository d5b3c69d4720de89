// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_SaveFileDlgRes: the answer of the editor's save dialog.
namespace PDFXEdit
{
    public interface IPXV_SaveFileDlgRes
    {
        IAFS_Name Name { get; }
    }
}
