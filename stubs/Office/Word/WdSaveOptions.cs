// Stand-in for Microsoft.Office.Interop.Word.WdSaveOptions: what closing a document does with its
// changes.
namespace Microsoft.Office.Interop.Word
{
    public enum WdSaveOptions
    {
        wdDoNotSaveChanges = 0,
        wdSaveChanges = -1,
        wdPromptToSaveChanges = -2
    }
}
