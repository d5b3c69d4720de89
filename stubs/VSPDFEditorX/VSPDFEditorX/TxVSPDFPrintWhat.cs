// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSPDFPrintWhat enumeration: which pages the printer prints.
namespace VSPDFEditorX
{
    public enum TxVSPDFPrintWhat
    {
        vsPrintAll = 0,
        vsPrintCurPage = 1,
        vsprintCurrentPage = 1,
        vsprintSelectedPages = 2,
    }
}
