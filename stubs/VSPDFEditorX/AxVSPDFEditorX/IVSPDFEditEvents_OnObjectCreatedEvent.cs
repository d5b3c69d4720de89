// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnObjectCreatedEvent: what the OnObjectCreated event says (an object was made on a page).
namespace AxVSPDFEditorX
{
    public class IVSPDFEditEvents_OnObjectCreatedEvent
    {
        public VSPDFEditorX.IVSPDFObj obj;
    }
}
