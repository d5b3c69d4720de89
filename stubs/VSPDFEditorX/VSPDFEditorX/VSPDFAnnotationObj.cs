// Stand-in for the VSPDFEditorX ActiveX's VSPDFAnnotationObj: an annotation's title, subject and contents.
namespace VSPDFEditorX
{
    public interface VSPDFAnnotationObj : IVSPDFAnnotationObj
    {
        string title { get; set; }
        string Subject { get; set; }
        string contents { get; set; }
    }
}
