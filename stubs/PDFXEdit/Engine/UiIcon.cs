// Stand-in for a PDF-XChange editor icon (IUIX_Icon): the image the toolbar shows for a command.
using System.Drawing;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiIcon : IUIX_Icon
    {
        public readonly Image Image;
        public UiIcon(Image image) { Image = image; }
    }
}
