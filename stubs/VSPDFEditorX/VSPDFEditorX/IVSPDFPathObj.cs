// Stand-in for the VSPDFEditorX ActiveX's IVSPDFPathObj: a path (line, curve) on a page.
namespace VSPDFEditorX
{
    public interface IVSPDFPathObj : IVSPDFObj
    {
    }
}
