// Stand-in for Microsoft.Office.Interop.Outlook.ContactItem: a contact kept as a .msg file (see OutlookItem).
namespace Microsoft.Office.Interop.Outlook
{
    public class ContactItem : OutlookItem
    {
        public ContactItem(string path, MAPIFolder parent) : base(path, parent) { }
    }
}
