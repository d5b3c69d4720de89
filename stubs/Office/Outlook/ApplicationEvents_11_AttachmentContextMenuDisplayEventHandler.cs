// Stand-in for Microsoft.Office.Interop.Outlook.ApplicationEvents_11_AttachmentContextMenuDisplayEventHandler:
// the context menu of the selected attachments is about to show.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ApplicationEvents_11_AttachmentContextMenuDisplayEventHandler(Microsoft.Office.Core.CommandBar CommandBar, AttachmentSelection Attachments);
}
