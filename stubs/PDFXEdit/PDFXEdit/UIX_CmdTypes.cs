// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.UIX_CmdTypes enumeration: the kind of a command.
namespace PDFXEdit
{
    public enum UIX_CmdTypes
    {
        UIX_CmdNormal = 0,
    }
}
