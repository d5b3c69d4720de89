// Stand-in for GdPicture's GdPicture10.AnnotationManager: the annotations of the page a viewer shows.
using System;
using System.Collections.Generic;
using GdPicture10.Annotations;

namespace GdPicture10
{
    public class AnnotationManager : IDisposable
    {
        internal readonly List<Annotation> Items = new List<Annotation>();

        public int GetAnnotationCount() { return Items.Count; }

        public Annotation GetAnnotationFromIdx(int idx) { return idx >= 0 && idx < Items.Count ? Items[idx] : null; }

        /// <summary>Places an image (by its GdPicture image id) over the page, in inches; it is drawn when the viewer repaints.</summary>
        public GdPictureStatus AddEmbeddedImageAnnot(int imageID, float left, float top, float width, float height)
        {
            GdPictureStandIn.GdImage image = GdPictureStandIn.ImageStore.Get(imageID);
            if (image == null || image.Current == null) return GdPictureStatus.InvalidParameter;
            Items.Add(new AnnotationEmbeddedImage { Image = new System.Drawing.Bitmap(image.Current), Left = left, Top = top, Width = width, Height = height });
            return GdPictureStatus.OK;
        }

        public void Dispose() { }
    }
}
