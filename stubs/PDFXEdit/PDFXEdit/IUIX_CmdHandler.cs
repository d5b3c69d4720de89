// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_CmdHandler: a command handler the client implements; the editor asks it about and tells it of its commands.
namespace PDFXEdit
{
    public interface IUIX_CmdHandler
    {
        void OnCreateNewCtl(IUIX_Cmd pCmd, IUIX_CmdBar pParent, ref IUIX_Obj pCtl);
        void OnGetCtlSizes(IUIX_CmdItem pItem, ref tagSIZE nSize, ref tagSIZE nMinSize, ref tagSIZE nMaxSize);
        void OnGetItemState(IUIX_Cmd pCmd, IUIX_CmdItem pItem, IUIX_Obj pOwner, ref int nState);
        void OnGetItemSubMenu(IUIX_CmdItem pItem, ref IUIX_CmdMenu pSubMenu);
        void OnNotify(int nCode, IUIX_Cmd pCmd, IUIX_CmdItem pItem, IUIX_Obj pOwner, uint nNotifyData);
        void OnDrawItemIcon(IUIX_RenderContext pRC, IUIX_CmdItem pItem, ref tagRECT stIconRect, ref tagRECT stClip);
    }
}
