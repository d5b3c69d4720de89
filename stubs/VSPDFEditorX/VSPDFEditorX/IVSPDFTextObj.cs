// Stand-in for the VSPDFEditorX ActiveX's IVSPDFTextObj: a text object on a page.
namespace VSPDFEditorX
{
    public interface IVSPDFTextObj : IVSPDFObj
    {
    }
}
