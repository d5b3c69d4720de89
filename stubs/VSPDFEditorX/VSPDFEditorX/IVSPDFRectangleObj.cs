// Stand-in for the VSPDFEditorX ActiveX's IVSPDFRectangleObj: a rectangle on a page.
namespace VSPDFEditorX
{
    public interface IVSPDFRectangleObj : IVSPDFObj
    {
        double Roundness { get; set; }
    }
}
