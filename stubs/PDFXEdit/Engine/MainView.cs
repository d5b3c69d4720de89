// Stand-in for the PDF-XChange editor's window (IPXV_MainFrame, IPXV_MainView, IPXV_Panes, IPXV_DocViewsArea):
// its command bars and panes, and the document shown in it.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class MainView : IPXV_MainFrame, IPXV_MainView, IPXV_Panes, IPXV_DocViewsArea
    {
        private readonly EditorHost host;

        public MainView(EditorHost host) { this.host = host; }

        public IPXV_MainView View { get { return this; } }
        public IUIX_CmdBar CmdBar(object id) { return host.Bar(id); }
        public IUIX_CmdBar CmdBar2(object id) { return host.Bar(id); }
        public IUIX_CmdPane CmdPane(UIX_CmdPaneSides side) { return host.Bar("pane." + (int)side); }
        public IUIX_CmdBar MenuBar { get { return host.Bar("menubar"); } }
        public IPXV_DocViewsArea DocViewsArea { get { return this; } }
        public IPXV_Panes Panes { get { return this; } }
        public IUIX_Layout Layout { get { return host.Pane("layout"); } }
        public IPXV_DocView ActiveDocView { get { return host.Document; } }
    }
}
