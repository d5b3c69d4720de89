// Stand-in for Microsoft.Office.Interop.Outlook.NameSpace: the MAPI session: its current user, the
// store's default folders (subdirectories of the store's directory) and its items by entry id.
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Outlook
{
    public class NameSpace
    {
        private readonly Application application;
        private readonly Dictionary<OlDefaultFolders, MAPIFolder> folders = new Dictionary<OlDefaultFolders, MAPIFolder>();

        internal NameSpace(Application application, Recipient currentUser)
        {
            this.application = application;
            CurrentUser = currentUser;
        }

        public Recipient CurrentUser { get; }

        /// <summary>The item of that entry id (its file's full path; one store here, so the store id is not needed).</summary>
        public object GetItemFromID(string EntryIDItem, object EntryIDStore = null) => OutlookItem.Open(EntryIDItem);

        public MAPIFolder GetDefaultFolder(OlDefaultFolders FolderType)
        {
            if (!folders.TryGetValue(FolderType, out MAPIFolder f))
            {
                string name = FolderType.ToString().Substring("olFolder".Length);
                if (FolderType == OlDefaultFolders.olFolderSentMail) name = "Sent Items";
                if (FolderType == OlDefaultFolders.olFolderDeletedItems) name = "Deleted Items";
                f = new MAPIFolder(application, name, Path.Combine(application.StoreDirectory, name));
                folders[FolderType] = f;
            }
            return f;
        }
    }
}
