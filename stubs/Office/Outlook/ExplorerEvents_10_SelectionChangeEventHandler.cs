// Stand-in for Microsoft.Office.Interop.Outlook.ExplorerEvents_10_SelectionChangeEventHandler: the
// items selected in an explorer changed.
namespace Microsoft.Office.Interop.Outlook
{
    public delegate void ExplorerEvents_10_SelectionChangeEventHandler();
}
