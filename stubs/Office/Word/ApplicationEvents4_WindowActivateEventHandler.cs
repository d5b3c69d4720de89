// Stand-in for Microsoft.Office.Interop.Word.ApplicationEvents4_WindowActivateEventHandler: a window of a document became active.
namespace Microsoft.Office.Interop.Word
{
    public delegate void ApplicationEvents4_WindowActivateEventHandler(Document Doc, Window Wn);
}
