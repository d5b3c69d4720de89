// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_Annotation: an annotation on a page.
namespace PDFXEdit
{
    public interface IPXC_Annotation
    {
        IPXC_AnnotData Data { get; set; }
    }
}
