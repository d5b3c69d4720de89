// Stand-in for Microsoft.Office.Interop.Word.ApplicationEvents4_QuitEventHandler: the application is quitting.
namespace Microsoft.Office.Interop.Word
{
    public delegate void ApplicationEvents4_QuitEventHandler();
}
