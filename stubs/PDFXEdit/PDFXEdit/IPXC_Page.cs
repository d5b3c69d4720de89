// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXC_Page: a page of a document.
namespace PDFXEdit
{
    public interface IPXC_Page
    {
        IPXC_Annotation InsertNewAnnot(int type, ref PXC_Rect rect, int index);
    }
}
