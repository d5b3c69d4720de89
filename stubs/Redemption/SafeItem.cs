// Part of the Redemption stand-in (no such type in Redemption): what every Safe*Item shares. It
// wraps the Outlook item set as Item and reads it the way Extended MAPI would (no security prompt):
// subject, sender, attachments, entry id, MAPI properties by tag; SaveAs writes it as a .msg file.
using Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    public abstract class SafeItem
    {
        /// <summary>PR_SENDER_ADDRTYPE and PR_EMAIL (PR_SMTP_ADDRESS of an address entry).</summary>
        internal const int PR_SENDER_ADDRTYPE = 0x0C1E001E;
        internal const int PR_EMAIL = 0x39FE001E;

        private OutlookItem item;

        /// <summary>The Outlook item wrapped.</summary>
        public object Item
        {
            get => item;
            set => item = (OutlookItem)value;
        }

        public string Subject => item.Subject;
        public string Body => item.Body;
        public string EntryID => item.EntryID;
        public MAPIFolder Parent => item.Parent;
        public Attachments Attachments => item.Attachments;
        public string SenderName => item.SenderName;
        public string SenderEmailAddress => item.SenderEmailAddress;

        /// <summary>The sender's address entry (Nothing when the item has none).</summary>
        public AddressEntry Sender => item.SenderEmailAddress == "" && item.SenderName == "" ? null : new AddressEntry(item.SenderName, item.SenderEmailAddress);

        /// <summary>A MAPI property by tag: PR_SENDER_ADDRTYPE ("SMTP" for an Internet address, "EX" otherwise).</summary>
        public object Fields(int PropTag)
        {
            if (PropTag == PR_SENDER_ADDRTYPE) return item.SenderEmailAddress.Contains("@") ? "SMTP" : "EX";
            return null;
        }

        public void SaveAs(string Path, object Type = null) => item.SaveAs(Path, Type);
    }
}
