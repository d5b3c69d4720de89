// Stand-in for Redemption.SafeTaskItem: a task read without Outlook's security prompt (see SafeItem).
namespace Redemption
{
    public class SafeTaskItem : SafeItem
    {
    }
}
