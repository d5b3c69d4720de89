// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_Obj: a window object of the editor's user interface.
namespace PDFXEdit
{
    public interface IUIX_Obj
    {
        object Impl { get; }
        IUIX_Obj Parent { get; }
    }
}
