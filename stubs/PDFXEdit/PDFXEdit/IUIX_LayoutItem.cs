// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_LayoutItem: a pane of the editor's layout.
namespace PDFXEdit
{
    public interface IUIX_LayoutItem
    {
        bool Hidden { get; }
        void Show();
        void Hide(bool hide = true);
    }
}
