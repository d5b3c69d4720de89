// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_EnumPropSheetPagesCallback: a callback the client implements to hear of property sheet pages.
namespace PDFXEdit
{
    public interface IUIX_EnumPropSheetPagesCallback
    {
        void OnPropSheetPage(IUIX_PropSheets pHost, string sParentID, string sPageID);
    }
}
