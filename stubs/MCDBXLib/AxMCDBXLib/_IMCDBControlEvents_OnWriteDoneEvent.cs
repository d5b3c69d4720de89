// Stand-in for the CD/DVD burner ActiveX wrapper's AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent: what the OnWriteDone event says (burning ended; failed when it did not succeed).
namespace AxMCDBXLib
{
    public class _IMCDBControlEvents_OnWriteDoneEvent
    {
        public bool failed;

        public _IMCDBControlEvents_OnWriteDoneEvent(bool failed) { this.failed = failed; }
    }
}
