// Stand-in for Microsoft.Office.Interop.Word._Application: the application's methods whose names
// its events also use (Quit), reached through this interface as in Word's interop.
namespace Microsoft.Office.Interop.Word
{
    public interface _Application
    {
        void Quit(object SaveChanges = null);
    }
}
