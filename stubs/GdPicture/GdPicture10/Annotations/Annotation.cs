// Stand-in for GdPicture's GdPicture10.Annotations.Annotation: an annotation over a viewer page, placed and
// sized in inches, with the locks the viewer's editor mode obeys.
using System.Drawing;

namespace GdPicture10.Annotations
{
    public abstract class Annotation
    {
        public float Left { get; set; }
        public float Top { get; set; }
        public float Width { get; set; }
        public float Height { get; set; }
        public string Tag { get; set; }
        public bool CanSelect { get; set; } = true;
        public bool CanMove { get; set; } = true;
        public bool CanResize { get; set; } = true;
        public bool CanRotate { get; set; } = true;

        /// <summary>Draws the annotation on a page whose resolution is dpi pixels per inch.</summary>
        public abstract void Draw(Graphics g, float dpi);

        public RectangleF Bounds(float dpi) { return new RectangleF(Left * dpi, Top * dpi, Width * dpi, Height * dpi); }
    }
}
