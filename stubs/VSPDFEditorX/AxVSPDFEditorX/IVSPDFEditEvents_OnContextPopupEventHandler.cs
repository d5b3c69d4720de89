// Stand-in for the VSPDFEditorX ActiveX wrapper's IVSPDFEditEvents_OnContextPopupEventHandler: the OnContextPopup event's handler.
namespace AxVSPDFEditorX
{
    public delegate void IVSPDFEditEvents_OnContextPopupEventHandler(object sender, IVSPDFEditEvents_OnContextPopupEvent e);
}
