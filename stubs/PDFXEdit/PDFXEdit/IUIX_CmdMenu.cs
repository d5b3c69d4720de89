// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdMenu: a menu of commands.
namespace PDFXEdit
{
    public interface IUIX_CmdMenu
    {
        /// <summary>The index of the first item of the command, -1 when there is none.</summary>
        int FindFirstItemByCmdID(int id, bool recursive = true);
        /// <summary>The index of the first item of the named command, -1 when there is none.</summary>
        int FindFirstItemByCmdName(string name, bool recursive = true);
        IUIX_CmdItem InsertItem2(int cmdId, int pos = -1, int style = 0, int flags = 0, object data = null);
        void InsertSeparator(int pos = -1);
    }
}
