// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.ICab: a tree of named parameters.
namespace PDFXEdit
{
    public interface ICab
    {
        CoAUX_Cab Root(string path = null);
    }
}
