// Stand-in for Redemption.SafeJournalItem: a journal entry read without Outlook's security prompt (see SafeItem).
namespace Redemption
{
    public class SafeJournalItem : SafeItem
    {
    }
}
