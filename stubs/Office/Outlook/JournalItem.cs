// Stand-in for Microsoft.Office.Interop.Outlook.JournalItem: a journal entry kept as a .msg file (see OutlookItem).
namespace Microsoft.Office.Interop.Outlook
{
    public class JournalItem : OutlookItem
    {
        public JournalItem(string path, MAPIFolder parent) : base(path, parent) { }
    }
}
