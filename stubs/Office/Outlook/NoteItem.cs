// Stand-in for Microsoft.Office.Interop.Outlook.NoteItem: a note kept as a .msg file (see OutlookItem).
namespace Microsoft.Office.Interop.Outlook
{
    public class NoteItem : OutlookItem
    {
        public NoteItem(string path, MAPIFolder parent) : base(path, parent) { }
    }
}
