// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_MainFrame: an editor window.
namespace PDFXEdit
{
    public interface IPXV_MainFrame
    {
        IPXV_MainView View { get; }
    }
}
