// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnKeyPressEventHandler: the OnKeyPress event's handler.
namespace AxVSPDFEditorX
{
    public delegate void IVSPDFEditEvents_OnKeyPressEventHandler(object sender, IVSPDFEditEvents_OnKeyPressEvent e);
}
