// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.PXV_ZoomMode enumeration: how a document view is zoomed.
namespace PDFXEdit
{
    public enum PXV_ZoomMode
    {
        ZoomMode_Level = 0,
        ZoomMode_FitPage = 1,
        ZoomMode_FitWidth = 2,
    }
}
