// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSViewMode enumeration: how the editor lays out pages.
namespace VSPDFEditorX
{
    public enum TxVSViewMode
    {
        VSVM_SINGLE = 0,
        vsVMOnePage = 0,
        VSVM_CONTINUOUS = 1,
    }
}
