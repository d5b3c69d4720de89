// Stand-in for the VSPDFEditorX ActiveX's IVSPDFImageObj: an image on a page.
namespace VSPDFEditorX
{
    public interface IVSPDFImageObj : IVSPDFObj
    {
    }
}
