// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnContextPopupEvent: what the OnContextPopup event says (the editor's context menu is asked for).
namespace AxVSPDFEditorX
{
    public class IVSPDFEditEvents_OnContextPopupEvent
    {
    }
}
