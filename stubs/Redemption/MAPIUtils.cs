// Stand-in for Redemption.MAPIUtils: opens a message by entry id (its .msg file in the store) and
// store id.
using Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    public class MAPIUtils
    {
        public MessageItem GetItemFromID(string EntryID, object StoreID = null)
        {
            return new MessageItem(OutlookItem.Open(EntryID));
        }
    }
}
