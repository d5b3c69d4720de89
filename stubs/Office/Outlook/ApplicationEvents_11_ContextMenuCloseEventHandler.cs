// Stand-in for Microsoft.Office.Interop.Outlook.ApplicationEvents_11_ContextMenuCloseEventHandler:
// a context menu closed.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ApplicationEvents_11_ContextMenuCloseEventHandler(OlContextMenu ContextMenu);
}
