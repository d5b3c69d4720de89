// Stand-in for the VSPDFEditorX ActiveX's IVSPDFSolidBrushObj: a page object's fill.
namespace VSPDFEditorX
{
    public interface IVSPDFSolidBrushObj
    {
        uint Color { get; set; }
    }
}
