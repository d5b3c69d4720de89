// Stand-in for a PDF-XChange editor command (IUIX_Cmd): its id and name, what the toolbar shows, and the handler
// the client gave it.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiCmd : IUIX_Cmd
    {
        private readonly EditorHost host;
        private string title, tip;
        private bool hidden, offline;
        public readonly IUIX_CmdHandler Handler;

        public UiCmd(EditorHost host, int id, IUIX_CmdHandler handler)
        {
            this.host = host;
            ID = id;
            Handler = handler;
        }

        public int ID { get; private set; }
        public string Name { get { return host.NameOf(ID); } }
        public string Title { get { return title; } set { title = value; host.Changed(); } }
        public string Tip { get { return tip; } set { tip = value; host.Changed(); } }
        public IUIX_Icon Icon { get; set; }
        public bool Hidden { get { return hidden; } set { hidden = value; host.Changed(); } }
        public bool Offline { get { return offline; } set { offline = value; host.Changed(); } }
        public int ShortcutsCount { get { return 0; } }
        public void RemoveShortcut(int index) { }
    }
}
