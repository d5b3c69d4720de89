// Stand-in for Redemption.SafeMailItem: a mail read without Outlook's security prompt (see SafeItem).
namespace Redemption
{
    public class SafeMailItem : SafeItem
    {
    }
}
