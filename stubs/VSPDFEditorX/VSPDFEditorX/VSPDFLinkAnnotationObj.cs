// Stand-in for the VSPDFEditorX ActiveX's VSPDFLinkAnnotationObj: a link annotation.
namespace VSPDFEditorX
{
    public interface VSPDFLinkAnnotationObj : IVSPDFLinkAnnotationObj
    {
    }
}
