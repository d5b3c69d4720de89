// Stand-in for the VSPDFEditorX ActiveX's VSPDFTextObj: a text object on a page with its font and colours.
namespace VSPDFEditorX
{
    public interface VSPDFTextObj : IVSPDFTextObj
    {
        double charSpacing { get; set; }
        double wordSpacing { get; set; }
        uint fillColor { get; set; }
        uint strokeColor { get; set; }
        double strokePenWidth { get; set; }
        string fontName { get; set; }
        float fontSize { get; set; }
        System.Drawing.FontStyle fontStyle { get; set; }
    }
}
