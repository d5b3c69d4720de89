// Stand-in for LogicNP.EZNamespaceExtensions.NSEItem: an item (file or folder) of a namespace extension as the
// shell sees it. The extension overrides what it needs: its name, attributes (the shell's SFGAO_* bits), icon,
// info tip, sort order, validity, renaming, and its serialization into the item id list the shell keeps. The
// public entry points after those are what Explorer asks of an item.
using System;
using System.Drawing;
using System.IO;

namespace LogicNP.EZNamespaceExtensions
{
    public abstract class NSEItem
    {
        /// <summary>The folder the item is listed in (set by the shell when it lists a folder, or by the extension).</summary>
        public NSEFolder ParentFolder { get; set; }

        public virtual NSEItemAttributes GetAttributes(NSEItemAttributes attributes)
        {
            return 0;
        }

        /// <summary>Writes what identifies the item; the parent's DeserializeChild reads it back.</summary>
        public abstract void Serialize(BinaryWriter writer);

        public abstract string GetDisplayName();

        public virtual string GetDisplayNameEx(DisplayNameFlags flags)
        {
            return GetDisplayName();
        }

        public virtual void GetIconFileAndIndex(GetIconFileAndIndexEventArgs e)
        {
        }

        public virtual bool IsValid()
        {
            return true;
        }

        /// <summary>A rename typed in the shell; true when the item took the new name.</summary>
        public virtual bool OnChangeName(ChangeNameEventArgs e)
        {
            return false;
        }

        public virtual string GetInfoTip()
        {
            return GetDisplayName();
        }

        /// <summary>The order of two items of a folder by a column: below 0 when this one comes first.</summary>
        public virtual int CompareTo(NSEItem otherItem, ShellColumn column)
        {
            return string.Compare(GetDisplayName(), otherItem.GetDisplayName(), StringComparison.CurrentCultureIgnoreCase);
        }

        /// <summary>Tells the shell the item is gone (a change notification): the window showing its folder drops it.</summary>
        public void Delete()
        {
            NSEFolder parent = ParentFolder;
            if (parent != null && parent.Browser != null)
                parent.Browser.OnItemDeleted(this);
        }

        // ---- What Explorer asks of an item ----

        /// <summary>The item's id list as the shell keeps it: what Serialize writes.</summary>
        public byte[] GetIDList()
        {
            using (MemoryStream ms = new MemoryStream())
            {
                using (BinaryWriter writer = new BinaryWriter(ms))
                    Serialize(writer);
                return ms.ToArray();
            }
        }

        /// <summary>
        /// The item's icon (IExtractIcon): the file GetIconFileAndIndex names, or, when no such file exists, the
        /// resource of that name embedded in the extension's assembly. Nothing when neither exists.
        /// </summary>
        public Icon ExtractIcon(bool small)
        {
            GetIconFileAndIndexEventArgs e = new GetIconFileAndIndexEventArgs();
            GetIconFileAndIndex(e);
            if (string.IsNullOrEmpty(e.IconFile))
                return null;
            Size size = small ? new Size(16, 16) : new Size(32, 32);
            if (File.Exists(e.IconFile))
                return new Icon(e.IconFile, size);
            using (Stream stream = GetType().Assembly.GetManifestResourceStream(e.IconFile))
                return stream == null ? null : new Icon(stream, size);
        }
    }
}
