// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_RenderContext: a drawing surface the editor hands to the client's handler.
namespace PDFXEdit
{
    public interface IUIX_RenderContext
    {
    }
}
