// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_Rect structure: a rectangle on a page (points).
namespace PDFXEdit
{
    public struct PXC_Rect
    {
        public double left;
        public double top;
        public double right;
        public double bottom;
    }
}
