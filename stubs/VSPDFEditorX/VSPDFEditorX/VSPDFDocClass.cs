// Stand-in for the VSPDFEditorX ActiveX's VSPDFDocClass: a document object apart from the editor control (the
// client only creates one).
namespace VSPDFEditorX
{
    public class VSPDFDocClass : VSPDFDoc
    {
    }
}
