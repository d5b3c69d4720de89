// Stand-in for Microsoft.Office.Interop.Outlook.OlContextMenu: which context menu was shown.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlContextMenu
    {
        olItemContextMenu = 0,
        olViewContextMenu = 1,
        olFolderContextMenu = 2,
        olAttachmentContextMenu = 3,
        olStoreContextMenu = 4,
        olShortcutContextMenu = 5
    }
}
