// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnKeyPressEvent: what the OnKeyPress event says (a key is pressed in the editor).
namespace AxVSPDFEditorX
{
    public class IVSPDFEditEvents_OnKeyPressEvent
    {
        public int key;
    }
}
