// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnObjectPosChangedEvent: what the OnObjectPosChanged event says (an object on a page was moved).
namespace AxVSPDFEditorX
{
    public class IVSPDFEditEvents_OnObjectPosChangedEvent
    {
        public VSPDFEditorX.IVSPDFObj obj;
    }
}
