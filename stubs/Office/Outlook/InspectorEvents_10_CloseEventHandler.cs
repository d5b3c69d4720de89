// Stand-in for Microsoft.Office.Interop.Outlook.InspectorEvents_10_CloseEventHandler: an inspector
// window is closing.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void InspectorEvents_10_CloseEventHandler();
}
