// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageCollection.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>A list of images (like an ImageList) that controls pick images from by index or key.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        readonly Images images = new Images();
        Size imageSize = new Size(16, 16);
        ImageList imageList;

        public event EventHandler Changed;

        public ImageCollection() { images.Changed = OnChanged; }
        public ImageCollection(IContainer container) : this() { container?.Add(this); }

        public Images Images => images;
        public Size ImageSize { get => imageSize; set { imageSize = value; OnChanged(); } }
        public Color TransparentColor { get; set; } = Color.Empty;
        public int Count => images.Count;

        /// <summary>The images as kept in resources. A value that is not a streamer (e.g. a missing resource) adds nothing.</summary>
        public ImageCollectionStreamer ImageStream
        {
            get => new ImageCollectionStreamer(this);
            set { if (value != null) foreach (var i in value.Images) images.Add(i); }
        }

        public void AddImage(Image image) { images.Add(image); }
        public void AddImage(Image image, string key) { images.Add(image, key); }
        public void Clear() { images.Clear(); }

        /// <summary>Puts an image of the built-in gallery at the index (its name becomes the key).</summary>
        public void InsertGalleryImage(string imageName, string resourceName, Image image, int index)
        {
            index = Math.Max(0, Math.Min(index, images.Count));
            images.Insert(index, image);
            images.SetKeyName(index, imageName);
        }

        void OnChanged() { imageList?.Dispose(); imageList = null; Changed?.Invoke(this, EventArgs.Empty); }

        /// <summary>A WinForms ImageList holding these images, for real controls that take one.</summary>
        internal ImageList ToImageList()
        {
            if (imageList != null) return imageList;
            imageList = new ImageList { ImageSize = imageSize, ColorDepth = ColorDepth.Depth32Bit };
            var keys = images.Keys;
            for (int i = 0; i < images.Count; i++)
            {
                var img = images[i] ?? new Bitmap(imageSize.Width, imageSize.Height);
                if (i < keys.Length && !string.IsNullOrEmpty(keys[i])) imageList.Images.Add(keys[i], img);
                else imageList.Images.Add(img);
            }
            return imageList;
        }

        /// <summary>An image out of an ImageList, an ImageCollection or any list of images, by index.</summary>
        public static Image GetImageListImage(object list, int index)
        {
            if (index < 0 || list == null) return null;
            if (list is ImageCollection c) return index < c.images.Count ? c.images[index] : null;
            if (list is ImageList l) return index < l.Images.Count ? l.Images[index] : null;
            if (list is System.Collections.IList il) return index < il.Count ? il[index] as Image : null;
            return null;
        }

        public static Image GetImageListImage(object list, string key)
        {
            if (string.IsNullOrEmpty(key) || list == null) return null;
            if (list is ImageCollection c) return c.images[key];
            if (list is ImageList l) return l.Images.ContainsKey(key) ? l.Images[key] : null;
            return null;
        }

        /// <summary>A WinForms ImageList for an ImageList or ImageCollection given as object.</summary>
        internal static ImageList AsImageList(object list)
        {
            if (list is ImageList l) return l;
            if (list is ImageCollection c) return c.ToImageList();
            return null;
        }

        public void BeginInit() { }
        public void EndInit() { }

        protected override void Dispose(bool disposing) { if (disposing) imageList?.Dispose(); base.Dispose(disposing); }
    }
}
