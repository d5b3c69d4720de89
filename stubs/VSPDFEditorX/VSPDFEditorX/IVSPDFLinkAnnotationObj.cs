// Stand-in for the VSPDFEditorX ActiveX's IVSPDFLinkAnnotationObj: a link annotation.
namespace VSPDFEditorX
{
    public interface IVSPDFLinkAnnotationObj : IVSPDFAnnotationObj
    {
    }
}
