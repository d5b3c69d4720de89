// Stand-in for Redemption.MessageItem: a message of the store opened by its entry id.
using Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    public class MessageItem
    {
        private readonly OutlookItem item;

        internal MessageItem(OutlookItem item) { this.item = item; }

        public string Subject => item.Subject;
        public string EntryID => item.EntryID;
        public Attachments Attachments => item.Attachments;
    }
}
