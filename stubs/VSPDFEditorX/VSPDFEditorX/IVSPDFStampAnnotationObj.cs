// Stand-in for the VSPDFEditorX ActiveX's IVSPDFStampAnnotationObj: a stamp annotation.
namespace VSPDFEditorX
{
    public interface IVSPDFStampAnnotationObj : IVSPDFAnnotationObj
    {
    }
}
