// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_DocAuthCallback: a callback the client implements to authorise (give the password of) a protected document.
namespace PDFXEdit
{
    public interface IPXC_DocAuthCallback
    {
        void AuthDoc(IPXC_Document pDoc, uint nFlags);
    }
}
