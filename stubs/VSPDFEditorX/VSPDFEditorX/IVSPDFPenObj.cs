// Stand-in for the VSPDFEditorX ActiveX's IVSPDFPenObj: a page object's pen.
namespace VSPDFEditorX
{
    public interface IVSPDFPenObj
    {
        uint Color { get; set; }
        double Width { get; set; }
    }
}
