// Stand-in for GdPicture's GdPicture10.Annotations.AnnotationEmbeddedImage: an image (a signature or initials
// stamp) placed over a viewer page.
using System.Drawing;

namespace GdPicture10.Annotations
{
    public class AnnotationEmbeddedImage : Annotation
    {
        public Image Image { get; set; }

        public override void Draw(Graphics g, float dpi)
        {
            if (Image != null)
                g.DrawImage(Image, Bounds(dpi));
        }
    }
}
