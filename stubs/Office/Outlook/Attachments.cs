// Stand-in for Microsoft.Office.Interop.Outlook.Attachments: an item's attachments by 1-based index;
// Add attaches a file.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public class Attachments : IEnumerable
    {
        private readonly List<Attachment> items = new List<Attachment>();

        internal void Add(Attachment a) { items.Add(a); }

        /// <summary>Told when a file is attached (the item keeps its draft current).</summary>
        internal System.Action Changed;

        /// <summary>Attaches a file (its content as it is now).</summary>
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            string path = System.Convert.ToString(Source);
            var a = new Attachment(System.IO.Path.GetFileName(path), System.IO.File.ReadAllBytes(path), items.Count + 1);
            items.Add(a);
            Changed?.Invoke();
            return a;
        }

        public int Count => items.Count;

        public Attachment this[object Index] => items[System.Convert.ToInt32(Index) - 1];

        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}
