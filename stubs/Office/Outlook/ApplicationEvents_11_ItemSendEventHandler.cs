// Stand-in for Microsoft.Office.Interop.Outlook.ApplicationEvents_11_ItemSendEventHandler: an item
// is about to be sent (setting Cancel keeps it from being sent).
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ApplicationEvents_11_ItemSendEventHandler(object Item, ref bool Cancel);
}
