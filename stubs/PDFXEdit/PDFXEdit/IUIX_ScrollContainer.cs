// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_ScrollContainer: a scrolling pane of the editor's user interface, with command bars.
namespace PDFXEdit
{
    public interface IUIX_ScrollContainer
    {
        object CmdBar(object id);
    }
}
