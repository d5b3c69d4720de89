// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_AnnotData: the data of an annotation.
namespace PDFXEdit
{
    public interface IPXC_AnnotData
    {
    }
}
