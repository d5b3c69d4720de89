// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.CoAUX_Cab: a parameter-tree node (coclass interface).
namespace PDFXEdit
{
    public interface CoAUX_Cab : ICabNode
    {
    }
}
