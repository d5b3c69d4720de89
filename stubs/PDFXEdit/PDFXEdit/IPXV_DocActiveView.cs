// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_DocActiveView: the panes of a document.
namespace PDFXEdit
{
    public interface IPXV_DocActiveView
    {
        IPXV_PagesView PagesView { get; }
        IPXV_PaneView PageThumbsView { get; }
        IPXV_PaneView SignaturesView { get; }
        IPXV_PaneView AttachmentsView { get; }
        IPXV_PaneView BookmarksView { get; }
        IPXV_PaneView NamedDestsView { get; }
    }
}
