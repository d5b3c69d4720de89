// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.UIX_CmdItemVisibility enumeration: whether a pane is shown.
namespace PDFXEdit
{
    public enum UIX_CmdItemVisibility
    {
        uixItemVisibilityDefault = 0,
        uixItemVisibilityHidden = 1,
        uixItemVisibilityVisible = 2,
    }
}
