// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_PagesLayoutManager: how the pages of a document view are laid out.
namespace PDFXEdit
{
    public interface IPXV_PagesLayoutManager
    {
        int LayoutMode { get; set; }
        PXV_ZoomMode ZoomMode { get; set; }
    }
}
