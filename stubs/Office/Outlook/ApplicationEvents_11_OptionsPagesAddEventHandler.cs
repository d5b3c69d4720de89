// Stand-in for Microsoft.Office.Interop.Outlook.ApplicationEvents_11_OptionsPagesAddEventHandler:
// Outlook's Options dialog is opening; add-ins add their pages to it.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ApplicationEvents_11_OptionsPagesAddEventHandler(PropertyPages Pages);
}
