// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.ColorType enumeration: the kind of colour a helper makes.
namespace PDFXEdit
{
    public enum ColorType
    {
        ColorType_RGB = 0,
    }
}
