// Stand-in for Microsoft.Office.Interop.Outlook.Attachments: an item's attachments by 1-based index.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public class Attachments : IEnumerable
    {
        private readonly List<Attachment> items = new List<Attachment>();

        internal void Add(Attachment a) { items.Add(a); }

        public int Count => items.Count;

        public Attachment this[object Index] => items[System.Convert.ToInt32(Index) - 1];

        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}
