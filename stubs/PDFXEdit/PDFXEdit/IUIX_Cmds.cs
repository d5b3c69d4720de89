// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_Cmds: the editor's commands.
namespace PDFXEdit
{
    public interface IUIX_Cmds
    {
        IUIX_Cmd Find(object idOrName);
        IUIX_Cmd AddNew2(int id, UIX_CmdTypes type, IUIX_CmdHandler handler);
    }
}
