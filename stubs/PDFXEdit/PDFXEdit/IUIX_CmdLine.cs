// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdLine: a line of command bars in a pane.
namespace PDFXEdit
{
    public interface IUIX_CmdLine
    {
        IUIX_CmdBar this[int index] { get; }
    }
}
