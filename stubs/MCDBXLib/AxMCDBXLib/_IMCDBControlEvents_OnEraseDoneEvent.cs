// Stand-in for the CD/DVD burner ActiveX wrapper's AxMCDBXLib._IMCDBControlEvents_OnEraseDoneEvent: what the OnEraseDone event says (erasing ended; failed when it did not succeed).
namespace AxMCDBXLib
{
    public class _IMCDBControlEvents_OnEraseDoneEvent
    {
        public bool failed;

        public _IMCDBControlEvents_OnEraseDoneEvent(bool failed) { this.failed = failed; }
    }
}
