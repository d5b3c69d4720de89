// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IAUX_Inst: the editor's helper extension.
namespace PDFXEdit
{
    public interface IAUX_Inst
    {
        string FormatHRESULT(int hr, int flags = 0);
        object CreateColor(ColorType type);
    }
}
