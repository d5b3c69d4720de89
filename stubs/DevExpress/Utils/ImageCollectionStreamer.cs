// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageCollectionStreamer.
using System;

namespace DevExpress.Utils
{
    /// <summary>The images of an ImageCollection as kept in a form's resources.</summary>
    [Serializable]
    public class ImageCollectionStreamer
    {
        public ImageCollectionStreamer() { }
        public ImageCollectionStreamer(ImageCollection collection)
        {
            if (collection != null) foreach (System.Drawing.Image img in collection.Images) Images.Add(img);
        }
        public System.Collections.Generic.List<System.Drawing.Image> Images { get; } = new System.Collections.Generic.List<System.Drawing.Image>();
    }
}
