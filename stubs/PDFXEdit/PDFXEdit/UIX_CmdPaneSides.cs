// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.UIX_CmdPaneSides enumeration: the side of the editor a command pane is on.
namespace PDFXEdit
{
    public enum UIX_CmdPaneSides
    {
        UIX_CmdPaneSide_Top = 0,
        UIX_CmdPaneTop = 0,
        uixPaneTop = 0,
        UIX_CmdPaneSide_Bottom = 1,
        UIX_CmdPaneSide_Left = 2,
        UIX_CmdPaneSide_Right = 3,
    }
}
