// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.tagSIZE structure: a size in pixels.
namespace PDFXEdit
{
    public struct tagSIZE
    {
        public int cx;
        public int cy;
    }
}
