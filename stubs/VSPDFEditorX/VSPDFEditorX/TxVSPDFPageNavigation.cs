// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSPDFPageNavigation enumeration: where navigate goes.
namespace VSPDFEditorX
{
    public enum TxVSPDFPageNavigation
    {
        VSPN_FIRSTPAGE = 0,
        VSPN_PREVPAGE = 1,
        VSPN_NEXTPAGE = 2,
        VSPN_LASTPAGE = 3,
    }
}
