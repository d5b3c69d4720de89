// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdPane: a pane of command bar lines on one side of the editor.
namespace PDFXEdit
{
    public interface IUIX_CmdPane
    {
        IUIX_CmdLine this[int index] { get; }
    }
}
