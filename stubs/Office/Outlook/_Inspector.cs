// Stand-in for Microsoft.Office.Interop.Outlook._Inspector: the inspector's methods whose names its
// events also use (Close), reached through this interface as in Outlook's interop.
namespace Microsoft.Office.Interop.Outlook
{
    public interface _Inspector
    {
        void Close(OlInspectorClose SaveMode);
    }
}
