// Stand-in for Redemption.SafePostItem: a post or note read without Outlook's security prompt (see SafeItem).
namespace Redemption
{
    public class SafePostItem : SafeItem
    {
    }
}
