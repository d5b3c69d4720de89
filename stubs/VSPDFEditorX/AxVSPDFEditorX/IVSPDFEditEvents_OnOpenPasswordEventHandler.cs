// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnOpenPasswordEventHandler: the OnOpenPassword event's handler.
namespace AxVSPDFEditorX
{
    public delegate void IVSPDFEditEvents_OnOpenPasswordEventHandler(object sender, IVSPDFEditEvents_OnOpenPasswordEvent e);
}
