// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSZoomMode enumeration: how the editor sizes the page.
namespace VSPDFEditorX
{
    public enum TxVSZoomMode
    {
        VSZM_ZOOM = 0,
        VSZM_ACTUAL = 1,
        VSZM_FITTOWIN = 2,
        VSZM_FITTOW = 3,
    }
}
