// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_Inst: the editor's PDF core.
namespace PDFXEdit
{
    public interface IPXC_Inst
    {
        IPXC_Document OpenDocumentFromFile(string path, IPXC_DocAuthCallback auth, object progress = null, int flags = 0, int flags2 = 0);
        IPXC_Document OpenDocumentFrom(IAFS_Name name, IPXC_DocAuthCallback auth, object progress = null, int flags = 0, int flags2 = 0);
        void Finalize();
    }
}
