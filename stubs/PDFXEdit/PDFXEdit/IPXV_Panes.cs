// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_Panes: the editor's panes.
namespace PDFXEdit
{
    public interface IPXV_Panes
    {
        IUIX_Layout Layout { get; }
    }
}
