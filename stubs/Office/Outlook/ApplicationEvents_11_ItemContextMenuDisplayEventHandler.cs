// Stand-in for Microsoft.Office.Interop.Outlook.ApplicationEvents_11_ItemContextMenuDisplayEventHandler:
// the context menu of the selected items is about to show (its command bar can be added to).
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ApplicationEvents_11_ItemContextMenuDisplayEventHandler(Microsoft.Office.Core.CommandBar CommandBar, Selection Selection);
}
