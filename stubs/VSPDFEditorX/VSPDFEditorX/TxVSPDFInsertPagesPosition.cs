// Stand-in for the VSPDFEditorX ActiveX's VSPDFEditorX.TxVSPDFInsertPagesPosition enumeration: where insertPagesFromPDF puts the pages.
namespace VSPDFEditorX
{
    public enum TxVSPDFInsertPagesPosition
    {
        VSPDFInsertPagesBegin = 0,
        VSPDFInsertPagesEnd = 1,
        VSPDFInsertPagesBeforeCurrentPage = 2,
        VSPDFInsertPagesAfterCurrentPage = 3,
        VSPDFInsertPagesAfterAnnotatedPage = 4,
        VSPDFInsertPagesOddPages = 5,
    }
}
