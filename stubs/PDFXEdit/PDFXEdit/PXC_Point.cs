// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXC_Point structure: a point on a page (points).
namespace PDFXEdit
{
    public struct PXC_Point
    {
        public double x;
        public double y;
    }
}
