// Stand-in for Microsoft.Office.Interop.Outlook.ApplicationEvents_11_NewMailEventHandler: new mail
// has arrived in the Inbox.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ApplicationEvents_11_NewMailEventHandler();
}
