// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_Icon: an icon made from an image stream.
namespace PDFXEdit
{
    public interface IUIX_Icon
    {
    }
}
