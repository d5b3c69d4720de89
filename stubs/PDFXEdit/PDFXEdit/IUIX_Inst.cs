// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_Inst: the editor's user-interface extension.
namespace PDFXEdit
{
    public interface IUIX_Inst
    {
        IUIX_CmdManager CmdManager { get; }
        IUIX_CmdMenu CreateCmdMenu();
        IUIX_Icon CreateIconFromIStream(IStream stream);
    }
}
