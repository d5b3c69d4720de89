// Stand-in for Microsoft.Office.Interop.Outlook.AttachmentSelection: the attachments of an item the
// user selected (in the reading pane or an inspector), by 1-based index, and the item they belong to.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public class AttachmentSelection : IEnumerable
    {
        private readonly List<Attachment> items;

        public AttachmentSelection(OutlookItem parent, params Attachment[] attachments)
        {
            Parent = parent;
            items = new List<Attachment>(attachments);
        }

        public object Parent { get; }
        public int Count => items.Count;

        public Attachment this[object Index] => items[System.Convert.ToInt32(Index) - 1];

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
