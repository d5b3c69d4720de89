// Stand-in for the PDF-XChange editor's structure extension (IPXS_Inst): names turned into numbers (atoms).
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class Pxs : IPXS_Inst
    {
        private readonly EditorHost host;
        public Pxs(EditorHost host) { this.host = host; }
        public int StrToAtom(string name) { return host.Str2ID("atom." + name, true); }
    }
}
