// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_DocViewsArea: the editor's document area.
namespace PDFXEdit
{
    public interface IPXV_DocViewsArea
    {
        IPXV_DocView ActiveDocView { get; }
    }
}
