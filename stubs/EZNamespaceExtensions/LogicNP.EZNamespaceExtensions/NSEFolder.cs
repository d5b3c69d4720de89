// Stand-in for LogicNP.EZNamespaceExtensions.NSEFolder: a folder of a namespace extension. The extension lists
// its children, turns an id list back into a child, may give a custom view, answers the Open/Save dialogs' OK
// button, context menus, deletes and typed names. The public entry points after those are what Explorer (or a
// common dialog) asks of a folder: IShellFolder's EnumObjects, BindToObject, ParseDisplayName, CreateViewObject
// and SetNameOf, and IContextMenu's QueryContextMenu and InvokeCommand.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;

namespace LogicNP.EZNamespaceExtensions
{
    public abstract class NSEFolder : NSEItem
    {
        // The shell's SFGAO_CANRENAME and SFGAO_CANDELETE bits.
        private const NSEItemAttributes CanRename = (NSEItemAttributes)0x10;
        private const NSEItemAttributes CanDelete = (NSEItemAttributes)0x20;

        private NSEShellView currentView;

        /// <summary>The window that shows this folder (the one its view was made for).</summary>
        internal IShellBrowser Browser;

        /// <summary>What shows the folder: 0 an Explorer window or an Open dialog, 1 a Save dialog, 2 a folder browser.</summary>
        public CommonDialogType HostType { get; set; }

        public abstract IEnumerable GetChildren(GetChildrenEventArgs e);

        /// <summary>A child from what its Serialize wrote; null when the record is not one of this folder's.</summary>
        public virtual NSEItem DeserializeChild(BinaryReader reader)
        {
            return null;
        }

        /// <summary>The extension's own view of the folder; null leaves the shell's list view.</summary>
        public virtual NSEShellView GetCustomView()
        {
            return null;
        }

        /// <summary>The custom view the shell shows for this folder now; null when none.</summary>
        public NSEShellView GetCurrentCustomView()
        {
            return currentView;
        }

        /// <summary>OK pressed in an Open or Save dialog while this folder is shown.</summary>
        public virtual void OnCommonDialogOKButtonClicked(CommonDialogOKButtonClickedEventArgs e)
        {
        }

        /// <summary>The "delete" command on children of this folder; true when handled.</summary>
        public virtual bool OnDelete(ExecuteMenuitemsEventArgs e)
        {
            return false;
        }

        /// <summary>The extension's menu items for the children (e.Children empty: the folder's background).</summary>
        public virtual void GetMenuItems(GetMenuitemsEventArgs e)
        {
        }

        /// <summary>The shell's own items: Rename for one child that allows it, Delete for children that all allow it.</summary>
        public virtual void GetMenuItemsDefault(GetMenuitemsEventArgs e)
        {
            if (e.Children.Length == 0)
                return;
            if (e.Children.Length == 1 && (e.Children[0].GetAttributes(CanRename) & CanRename) != 0)
                e.Menu.AddItem("Rename", "rename", "Renames the selected item.");
            foreach (NSEItem child in e.Children)
                if ((child.GetAttributes(CanDelete) & CanDelete) == 0)
                    return;
            e.Menu.AddItem("Delete", "delete", "Deletes the selected items.");
        }

        /// <summary>One of the extension's menu items chosen.</summary>
        public virtual void OnExecuteMenuItem(ExecuteMenuitemsEventArgs e)
        {
        }

        /// <summary>The child of a typed name: the one of the listed children (folders and files) with that display name.</summary>
        public virtual NSEItem GetChildFromDisplayName(GetChildFromDisplayNameEventArgs e)
        {
            foreach (object child in GetChildren(new GetChildrenEventArgs(ChildrenType.Folders | ChildrenType.Files)))
            {
                NSEItem item = child as NSEItem;
                if (item != null && string.Equals(item.GetDisplayName(), e.DisplayName, StringComparison.CurrentCultureIgnoreCase))
                    return item;
            }
            return null;
        }

        /// <summary>A typed name as the shell hands it on (possibly a full parsing name); by default the plain lookup.</summary>
        public virtual NSEItem GetChildFromDisplayNameEx(GetChildFromDisplayNameEventArgs e)
        {
            return GetChildFromDisplayName(e);
        }

        /// <summary>Has the window showing this folder browse into a child folder.</summary>
        public void BrowseToChild(NSEFolder child)
        {
            child.ParentFolder = this;
            if (Browser != null)
                Browser.BrowseObject(this, child.GetIDList());
        }

        // ---- What Explorer (or a common dialog) asks of a folder ----

        /// <summary>IShellFolder::EnumObjects: the children of the kinds asked for, each knowing this folder as its parent.</summary>
        public IList<NSEItem> EnumObjects(ChildrenType types)
        {
            List<NSEItem> items = new List<NSEItem>();
            IEnumerable children = GetChildren(new GetChildrenEventArgs(types));
            if (children == null)
                return items;
            foreach (object child in children)
            {
                NSEItem item = (NSEItem)child;
                Adopt(item);
                items.Add(item);
            }
            return items;
        }

        /// <summary>IShellFolder::BindToObject: the child folder an id list (from GetIDList) names.</summary>
        public NSEFolder BindToObject(byte[] idList)
        {
            using (BinaryReader reader = new BinaryReader(new MemoryStream(idList)))
            {
                NSEFolder folder = DeserializeChild(reader) as NSEFolder;
                if (folder == null)
                    throw new ArgumentException("The id list names no folder of " + GetDisplayName() + ".", "idList");
                Adopt(folder);
                return folder;
            }
        }

        /// <summary>IShellFolder::ParseDisplayName: the child of a typed name (assumeChildExists: a Save dialog's new file).</summary>
        public NSEItem ParseDisplayName(string displayName, bool assumeChildExists)
        {
            NSEItem item = GetChildFromDisplayNameEx(new GetChildFromDisplayNameEventArgs(displayName, assumeChildExists));
            if (item != null)
                Adopt(item);
            return item;
        }

        /// <summary>IShellFolder::CreateViewObject: the folder's custom view for the window that will show it; null when it has none.</summary>
        public NSEShellView CreateViewObject(IShellBrowser browser)
        {
            Browser = browser;
            NSEShellView view = GetCustomView();
            if (view != null)
                view.Browser = browser;
            currentView = view;
            return view;
        }

        /// <summary>IShellFolder::SetNameOf: a child renamed in the shell; true when it took the name.</summary>
        public bool SetNameOf(NSEItem item, string newName)
        {
            return item.OnChangeName(new ChangeNameEventArgs(newName));
        }

        /// <summary>IContextMenu::QueryContextMenu: the menu for the children (none: the background), the extension's items first.</summary>
        public NSEMenu QueryContextMenu(NSEItem[] children)
        {
            GetMenuitemsEventArgs e = new GetMenuitemsEventArgs(children);
            GetMenuItems(e);
            GetMenuItemsDefault(e);
            return e.Menu;
        }

        /// <summary>IContextMenu::InvokeCommand: "delete" goes to OnDelete, the extension's verbs to OnExecuteMenuItem.</summary>
        public void InvokeCommand(NSEItem[] children, NSEMenuItem menuItem)
        {
            ExecuteMenuitemsEventArgs e = new ExecuteMenuitemsEventArgs(children, menuItem);
            if (menuItem.Verb == "delete")
                OnDelete(e);
            else
                OnExecuteMenuItem(e);
        }

        private void Adopt(NSEItem item)
        {
            item.ParentFolder = this;
            NSEFolder folder = item as NSEFolder;
            if (folder != null)
                folder.HostType = HostType;
        }
    }
}
