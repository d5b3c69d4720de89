// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_PaneView: a pane of a document view (pages, thumbnails, bookmarks ...).
namespace PDFXEdit
{
    public interface IPXV_PaneView
    {
        IUIX_Obj Obj { get; }
    }
}
