// Stand-in for a command placed on a PDF-XChange editor bar or menu (IUIX_CmdItem).
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiCmdItem : IUIX_CmdItem
    {
        private readonly UiCmdBar owner;

        public UiCmdItem(UiCmdBar owner, IUIX_Cmd cmd)
        {
            this.owner = owner;
            Cmd = cmd;
        }

        public IUIX_Cmd Cmd { get; private set; }
        public int FlatIndex { get { return owner.Items.IndexOf(this); } }
        public IUIX_CmdMenu SubMenu { get; set; }
        public void Delete() { owner.Remove(this); }
    }
}
