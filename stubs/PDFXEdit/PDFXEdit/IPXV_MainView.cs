// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_MainView: the main view of an editor window (command bars, panes, document area).
namespace PDFXEdit
{
    public interface IPXV_MainView
    {
        IUIX_CmdBar CmdBar(object id);
        IUIX_CmdBar CmdBar2(object id);
        IUIX_CmdPane CmdPane(UIX_CmdPaneSides side);
        IUIX_CmdBar MenuBar { get; }
        IPXV_DocViewsArea DocViewsArea { get; }
        IPXV_Panes Panes { get; }
    }
}
