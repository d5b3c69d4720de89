// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_Font: a font of a document.
namespace PDFXEdit
{
    public interface IPXC_Font
    {
    }
}
