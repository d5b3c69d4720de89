// Stand-in for Microsoft.Office.Interop.Outlook.OlInspectorClose: what closing an inspector does
// with changes to its item.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlInspectorClose
    {
        olSave = 0,
        olDiscard = 1,
        olPromptForSave = 2
    }
}
