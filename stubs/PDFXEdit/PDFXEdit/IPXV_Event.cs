// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_Event: an editor event the client may handle.
namespace PDFXEdit
{
    public interface IPXV_Event
    {
        bool Handled { get; set; }
        int Result { get; set; }
    }
}
