// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_PagesView: the pages pane of a document view.
namespace PDFXEdit
{
    public interface IPXV_PagesView : IPXV_PaneView
    {
        IPXV_PagesLayoutManager Layout { get; }
    }
}
