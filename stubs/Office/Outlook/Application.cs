// Stand-in for Microsoft.Office.Interop.Outlook.Application: Outlook with one mail store kept as a
// directory (a subdirectory per folder, a .msg file per item), its explorer on the Inbox, the
// open inspectors and the session's user. Deliver puts a .msg file into the Inbox and raises
// NewMail, as a mail arriving; MailItem.Send raises ItemSend.
using System.IO;

namespace Microsoft.Office.Interop.Outlook
{
    public class Application
    {
        private readonly Explorer explorer;

        public Application(string storeDirectory, string userName, string userAddress, string version = "16.0.0.0")
        {
            StoreDirectory = Path.GetFullPath(storeDirectory);
            Version = version;
            Session = new NameSpace(this, new Recipient(userName, userAddress));
            explorer = new Explorer(Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox));
            Current = this;
        }

        /// <summary>The Outlook running in this process (the last one started), as a MAPI session finds it.</summary>
        public static Application Current { get; private set; }

        public string Name => "Outlook";
        public string Version { get; }
        internal string StoreDirectory { get; }
        public NameSpace Session { get; }
        public Inspectors Inspectors { get; } = new Inspectors();

        public event ApplicationEvents_11_ItemSendEventHandler ItemSend;
        public event ApplicationEvents_11_NewMailEventHandler NewMail;

        public NameSpace GetNamespace(string Type) => Session;

        public Explorer ActiveExplorer() => explorer;

        public Inspector ActiveInspector() => Inspectors.Count == 0 ? null : Inspectors[Inspectors.Count];

        /// <summary>A mail arrives: the .msg file is copied into the Inbox and NewMail is raised. Gives the new item.</summary>
        public MailItem Deliver(string msgFile)
        {
            MAPIFolder inbox = Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox);
            string target = inbox.NewFileName(Path.GetFileName(msgFile));
            File.Copy(msgFile, target);
            var item = new MailItem(target, inbox);
            Microsoft.Office.Core.HostEvents.Raise(NewMail);
            return item;
        }

        /// <summary>Raises ItemSend; true when a handler cancelled the send.</summary>
        internal bool RaiseItemSend(object item)
        {
            object[] args = { item, false };
            Microsoft.Office.Core.HostEvents.Raise(ItemSend, args);
            return (bool)args[1];
        }
    }
}
