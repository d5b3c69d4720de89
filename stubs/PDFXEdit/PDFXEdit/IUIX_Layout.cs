// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_Layout: the layout of the editor's panes.
namespace PDFXEdit
{
    public interface IUIX_Layout
    {
        IUIX_LayoutItem GetItem(object id);
    }
}
