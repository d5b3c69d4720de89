// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_DocView: a view of a document in the editor's document area.
namespace PDFXEdit
{
    public interface IPXV_DocView
    {
        IPXV_Document Doc { get; }
        IPXV_PagesView PagesView { get; }
    }
}
