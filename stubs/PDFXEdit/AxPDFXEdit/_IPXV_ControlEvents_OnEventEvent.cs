// Stand-in for the PDF-XChange editor ActiveX wrapper's AxPDFXEdit._IPXV_ControlEvents_OnEventEvent: which editor
// event happened (its id from Str2ID) and the event object the client may mark handled.
namespace AxPDFXEdit
{
    public class _IPXV_ControlEvents_OnEventEvent
    {
        public int nEventID;
        public PDFXEdit.IPXV_Event pEvent;

        public _IPXV_ControlEvents_OnEventEvent(int nEventID, PDFXEdit.IPXV_Event pEvent)
        {
            this.nEventID = nEventID;
            this.pEvent = pEvent;
        }
    }
}
