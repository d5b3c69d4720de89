// Stand-in for the VSPDFEditorX ActiveX's VSPDFDoc: a document object apart from the editor control (the
// client only creates one).
namespace VSPDFEditorX
{
    public interface VSPDFDoc
    {
    }
}
