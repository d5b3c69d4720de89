// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnOpenPasswordEvent: what the OnOpenPassword event says (the document being opened asks for a password (the handler sets it)).
namespace AxVSPDFEditorX
{
    public class IVSPDFEditEvents_OnOpenPasswordEvent
    {
        public string password;
    }
}
