// Stand-in for Microsoft.Office.Interop.Outlook.InspectorsEvents_NewInspectorEventHandler: an item
// was opened in a new inspector window.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void InspectorsEvents_NewInspectorEventHandler(Inspector Inspector);
}
