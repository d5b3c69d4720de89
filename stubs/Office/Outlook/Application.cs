// Stand-in for Microsoft.Office.Interop.Outlook.Application: Outlook with one mail store kept as a
// directory (a subdirectory per folder, a .msg file per item), its explorer on the Inbox, the
// open inspectors and the session's user. Deliver puts a .msg file into the Inbox and raises
// NewMail, as a mail arriving; MailItem.Send raises ItemSend. ShowItemContextMenu and
// ShowAttachmentContextMenu are the user's right-click (the add-ins add to the menu in the
// ...ContextMenuDisplay events); ClickContextMenu closes the menu (ContextMenuClose, raised before
// the click is handled, as Outlook does) and runs the entry. ShowOptions is the user opening Tools >
// Options: the add-ins add their pages (OptionsPagesAdd), each shown on its own tab. A program's CreateObject("Outlook.Application")
// (its ProgId) gives the Outlook running in the process (Outlook runs once per user), else starts one;
// CreateItem makes a new mail.
using System;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    [ProgId("Outlook.Application")]
    public class Application
    {
        private readonly Explorer explorer;

        /// <summary>
        /// Outlook as a program's CreateObject gets it: the one running in this process (its store, session,
        /// explorer and inspectors), else Outlook started on the user's default store (the folder Outlook in the
        /// user's documents) for the user signed in to the machine.
        /// </summary>
        public Application()
        {
            Application running = Current ?? new Application(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Outlook"), Environment.UserName, "");
            StoreDirectory = running.StoreDirectory;
            Version = running.Version;
            Session = running.Session;
            Inspectors = running.Inspectors;
            explorer = running.explorer;
        }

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
        public event ApplicationEvents_11_ItemContextMenuDisplayEventHandler ItemContextMenuDisplay;
        public event ApplicationEvents_11_AttachmentContextMenuDisplayEventHandler AttachmentContextMenuDisplay;
        public event ApplicationEvents_11_ContextMenuCloseEventHandler ContextMenuClose;
        public event ApplicationEvents_11_OptionsPagesAddEventHandler OptionsPagesAdd;

        private OlContextMenu shownMenu;

        /// <summary>The user right-clicks the items selected in the explorer: gives the menu shown.</summary>
        public CommandBar ShowItemContextMenu()
        {
            var bar = new CommandBar("Context Menu");
            shownMenu = OlContextMenu.olItemContextMenu;
            HostEvents.Raise(ItemContextMenuDisplay, bar, explorer.Selection);
            return bar;
        }

        /// <summary>The user right-clicks attachments of an item: gives the menu shown.</summary>
        public CommandBar ShowAttachmentContextMenu(AttachmentSelection attachments)
        {
            var bar = new CommandBar("Context Menu");
            shownMenu = OlContextMenu.olAttachmentContextMenu;
            HostEvents.Raise(AttachmentContextMenuDisplay, bar, attachments);
            return bar;
        }

        /// <summary>The user clicks an entry of the context menu shown: the menu closes, then the entry runs.</summary>
        public void ClickContextMenu(CommandBarControl control)
        {
            HostEvents.Raise(ContextMenuClose, shownMenu);
            control.Execute();
        }

        /// <summary>
        /// The user opens Tools > Options: the add-ins add their pages (OptionsPagesAdd), the dialog shows
        /// each on a tab of its title; OK applies the pages with changes (Apply) and closes it. Gives the dialog shown.
        /// </summary>
        public System.Windows.Forms.Form ShowOptions()
        {
            var pages = new PropertyPages();
            HostEvents.Raise(OptionsPagesAdd, pages);
            var dialog = new System.Windows.Forms.Form { Text = "Options", ClientSize = new System.Drawing.Size(480, 360) };
            var tabs = new System.Windows.Forms.TabControl { Dock = System.Windows.Forms.DockStyle.Fill };
            foreach (var page in pages.Pages)
            {
                var tab = new System.Windows.Forms.TabPage(page.Value);
                tab.Controls.Add(page.Key);
                tabs.TabPages.Add(tab);
            }
            var ok = new System.Windows.Forms.Button { Text = "OK", Dock = System.Windows.Forms.DockStyle.Bottom };
            ok.Click += (s, e) =>
            {
                foreach (var page in pages.Pages)
                    if (page.Key is PropertyPage p && p.Dirty) p.Apply();
                dialog.Close();
            };
            dialog.Controls.Add(tabs);
            dialog.Controls.Add(ok);
            dialog.AcceptButton = ok;
            dialog.Show();
            return dialog;
        }

        public NameSpace GetNamespace(string Type) => Session;

        /// <summary>A new item (a mail only here) in the Drafts folder, kept in memory only.</summary>
        public object CreateItem(OlItemType ItemType)
        {
            if (ItemType != OlItemType.olMailItem) throw new NotSupportedException("Only new mails are made here.");
            return new MailItem(Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts));
        }

        public Explorer ActiveExplorer() => explorer;

        public Inspector ActiveInspector() => Inspectors.Count == 0 ? null : Inspectors[Inspectors.Count];

        /// <summary>A mail arrives: the .msg file is copied into the Inbox and NewMail is raised. Gives the new item.</summary>
        public MailItem Deliver(string msgFile)
        {
            MAPIFolder inbox = Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox);
            string target = inbox.NewFileName(Path.GetFileName(msgFile));
            File.Copy(msgFile, target);
            var item = new MailItem(target, inbox);
            HostEvents.Raise(NewMail);
            return item;
        }

        /// <summary>Raises ItemSend; true when a handler cancelled the send.</summary>
        internal bool RaiseItemSend(object item)
        {
            object[] args = { item, false };
            HostEvents.Raise(ItemSend, args);
            return (bool)args[1];
        }
    }
}
