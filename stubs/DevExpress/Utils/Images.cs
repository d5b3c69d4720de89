// Stand-in for the DevExpress WinForms suite (not served by any registry): Images.
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Utils
{
    /// <summary>The list of images of an ImageCollection, each with an optional key name.</summary>
    public class Images : CollectionBase
    {
        readonly List<string> keys = new List<string>();
        internal System.Action Changed;

        public Image this[int index] { get => (Image)List[index]; set => List[index] = value; }
        public Image this[string key] { get { int i = keys.IndexOf(key); return i >= 0 && i < Count ? this[i] : null; } }

        // An image added where SetKeyName already named a place (the designer names them before the images come) takes that name.
        public int Add(Image image) { if (keys.Count <= Count) keys.Add(""); return List.Add(image); }
        public int Add(Image image, string key) { if (keys.Count <= Count) keys.Add(key ?? ""); else keys[Count] = key ?? ""; return List.Add(image); }
        public void AddRange(IEnumerable images) { foreach (Image i in images) Add(i); }
        public void AddImage(Image image) { Add(image); }
        public void AddImage(Image image, string key) { Add(image, key); }
        public void Insert(int index, Image image) { keys.Insert(index, ""); List.Insert(index, image); }
        public void Remove(Image image) { int i = List.IndexOf(image); if (i >= 0) RemoveAt(i); }
        public bool Contains(Image image) => List.Contains(image);
        public int IndexOf(Image image) => List.IndexOf(image);
        public int IndexOf(string key) => keys.IndexOf(key);

        public void SetKeyName(int index, string name)
        {
            while (keys.Count <= index) keys.Add("");
            keys[index] = name;
        }

        public string[] Keys => keys.ToArray();

        protected override void OnClearComplete() { keys.Clear(); Changed?.Invoke(); }
        protected override void OnRemoveComplete(int index, object value) { if (index < keys.Count) keys.RemoveAt(index); Changed?.Invoke(); }
        protected override void OnInsertComplete(int index, object value) { Changed?.Invoke(); }
        protected override void OnSetComplete(int index, object oldValue, object newValue) { Changed?.Invoke(); }
    }
}
