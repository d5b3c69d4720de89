// Stand-in for the VSPDFEditorX ActiveX's IVSPDFHighlightAnnotationObj: a highlight annotation.
namespace VSPDFEditorX
{
    public interface IVSPDFHighlightAnnotationObj : IVSPDFAnnotationObj
    {
    }
}
