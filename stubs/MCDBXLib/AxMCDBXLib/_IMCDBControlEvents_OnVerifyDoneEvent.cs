// Stand-in for the CD/DVD burner ActiveX wrapper's AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent: what the OnVerifyDone event says (verifying ended; failed when it did not succeed).
namespace AxMCDBXLib
{
    public class _IMCDBControlEvents_OnVerifyDoneEvent
    {
        public bool failed;

        public _IMCDBControlEvents_OnVerifyDoneEvent(bool failed) { this.failed = failed; }
    }
}
