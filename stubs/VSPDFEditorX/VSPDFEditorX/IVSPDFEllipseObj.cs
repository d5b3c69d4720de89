// Stand-in for the VSPDFEditorX ActiveX's IVSPDFEllipseObj: an ellipse on a page.
namespace VSPDFEditorX
{
    public interface IVSPDFEllipseObj : IVSPDFObj
    {
    }
}
