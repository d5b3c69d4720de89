// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnObjectPosChangedEventHandler: the OnObjectPosChanged event's handler.
namespace AxVSPDFEditorX
{
    public delegate void IVSPDFEditEvents_OnObjectPosChangedEventHandler(object sender, IVSPDFEditEvents_OnObjectPosChangedEvent e);
}
