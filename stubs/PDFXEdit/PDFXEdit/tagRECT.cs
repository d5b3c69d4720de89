// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.tagRECT structure: a rectangle in pixels.
namespace PDFXEdit
{
    public struct tagRECT
    {
        public int left;
        public int top;
        public int right;
        public int bottom;
    }
}
