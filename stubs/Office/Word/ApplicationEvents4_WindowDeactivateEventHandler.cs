// Stand-in for Microsoft.Office.Interop.Word.ApplicationEvents4_WindowDeactivateEventHandler: a window of a document stopped being active.
namespace Microsoft.Office.Interop.Word
{
    public delegate void ApplicationEvents4_WindowDeactivateEventHandler(Document Doc, Window Wn);
}
