// Stand-in for Microsoft.Office.Interop.Outlook.MailItem: a mail kept as a .msg file (see OutlookItem).
namespace Microsoft.Office.Interop.Outlook
{
    public class MailItem : OutlookItem
    {
        public MailItem(string path, MAPIFolder parent) : base(path, parent) { }

        /// <summary>A new mail (Application.CreateItem), kept in memory only (no file).</summary>
        internal MailItem(MAPIFolder parent) : base(parent) { }

        /// <summary>Sends the mail: ItemSend is raised, and unless a handler cancels, the file moves to Sent Items.</summary>
        public void Send()
        {
            Application app = Parent?.Application ?? Application.Current;
            if (app.RaiseItemSend(this)) return;
            MAPIFolder sent = app.Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail);
            string target = sent.NewFileName(System.IO.Path.GetFileName(FilePath));
            System.IO.File.Move(FilePath, target);
            FilePath = target;
            Parent = sent;
        }
    }
}
