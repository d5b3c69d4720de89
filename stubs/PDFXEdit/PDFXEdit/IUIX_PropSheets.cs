// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_PropSheets: the editor's property sheets (handed to the client's callback).
namespace PDFXEdit
{
    public interface IUIX_PropSheets
    {
    }
}
