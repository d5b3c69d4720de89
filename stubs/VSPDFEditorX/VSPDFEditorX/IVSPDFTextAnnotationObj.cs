// Stand-in for the VSPDFEditorX ActiveX's IVSPDFTextAnnotationObj: a text (note) annotation.
namespace VSPDFEditorX
{
    public interface IVSPDFTextAnnotationObj : IVSPDFAnnotationObj
    {
        string IconType { get; set; }
    }
}
