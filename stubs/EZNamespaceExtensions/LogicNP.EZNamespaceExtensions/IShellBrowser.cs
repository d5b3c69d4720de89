// Stand-in for what the kit calls of the window that shows a folder, Explorer's or a common dialog's:
// IShellBrowser (browse to a folder), ICommDlgBrowser (a view's default command and selection changes) and the
// shell's change notification for an item that is gone. The host program implements it.
namespace LogicNP.EZNamespaceExtensions
{
    public interface IShellBrowser
    {
        /// <summary>Browse to the child of parent that the id list names (parent.BindToObject gives it).</summary>
        void BrowseObject(NSEFolder parent, byte[] idList);

        /// <summary>A view's default command (double click); true when the window handled it.</summary>
        bool OnDefaultCommand(NSEShellView view);

        /// <summary>The selection of a view changed.</summary>
        void OnStateChange(NSEShellView view, CommonDialogNotificationState state);

        /// <summary>An item was deleted: drop it from what the window shows.</summary>
        void OnItemDeleted(NSEItem item);
    }
}
