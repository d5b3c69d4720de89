// Stand-in for Redemption.SafeContactItem: a contact read without Outlook's security prompt (see SafeItem).
namespace Redemption
{
    public class SafeContactItem : SafeItem
    {
    }
}
