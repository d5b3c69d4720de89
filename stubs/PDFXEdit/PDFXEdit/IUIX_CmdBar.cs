// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdBar: a command bar (toolbar or menu bar).
namespace PDFXEdit
{
    public interface IUIX_CmdBar
    {
        IUIX_CmdItem FindFirstItemByCmdID(int id);
        IUIX_CmdItem FindFirstItemByCmdName(string name);
        IUIX_CmdItem InsertItem(IUIX_Cmd cmd, int pos = -1, int style = 0, int flags = 0, int data = 0);
        IUIX_CmdItem FlatGetItem(int index);
        IUIX_CmdBar this[int index] { get; }
        void Show();
        void Hide();
    }
}
