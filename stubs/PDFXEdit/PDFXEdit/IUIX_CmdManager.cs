// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdManager: the editor's command manager.
namespace PDFXEdit
{
    public interface IUIX_CmdManager
    {
        IUIX_Cmds Cmds { get; }
        void LockAllPanesUpdates();
        void UnlockAllPanesUpdates();
    }
}
