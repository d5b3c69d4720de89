// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnObjectCreatedEventHandler: the OnObjectCreated event's handler.
namespace AxVSPDFEditorX
{
    public delegate void IVSPDFEditEvents_OnObjectCreatedEventHandler(object sender, IVSPDFEditEvents_OnObjectCreatedEvent e);
}
