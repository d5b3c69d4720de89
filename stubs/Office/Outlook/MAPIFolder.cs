// Stand-in for Microsoft.Office.Interop.Outlook.MAPIFolder: a mail folder kept as a directory of
// .msg files (under the store's directory); Items are its files, oldest first.
using System.IO;

namespace Microsoft.Office.Interop.Outlook
{
    public class MAPIFolder
    {
        internal MAPIFolder(Application application, string name, string directory)
        {
            Application = application;
            Name = name;
            FolderPath = directory;
            Directory.CreateDirectory(directory);
        }

        public Application Application { get; }
        public string Name { get; }
        /// <summary>The directory holding the folder's items.</summary>
        public string FolderPath { get; }
        /// <summary>The store the folder is in: the store's directory.</summary>
        public string StoreID => Path.GetDirectoryName(FolderPath);

        public Items Items => new Items(this);

        internal string NewFileName(string name)
        {
            string target = Path.Combine(FolderPath, name);
            for (int i = 1; File.Exists(target); i++)
                target = Path.Combine(FolderPath, Path.GetFileNameWithoutExtension(name) + " (" + i + ")" + Path.GetExtension(name));
            return target;
        }
    }
}
