// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdItem: a command placed on a bar or in a menu.
namespace PDFXEdit
{
    public interface IUIX_CmdItem
    {
        IUIX_Cmd Cmd { get; }
        int FlatIndex { get; }
        IUIX_CmdMenu SubMenu { get; set; }
        void Delete();
    }
}
