// Stand-in for the VSPDFEditorX ActiveX's IVSPDFAnnotationObj: an annotation on a page.
namespace VSPDFEditorX
{
    public interface IVSPDFAnnotationObj : IVSPDFObj
    {
        double Opacity { get; set; }
    }
}
