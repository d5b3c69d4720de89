// Stand-in for Microsoft.Office.Interop.Outlook.InspectorEvents_10_ActivateEventHandler: an
// inspector window became the active window.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void InspectorEvents_10_ActivateEventHandler();
}
