// Stand-in for a font of a PDF-XChange editor core document (IPXC_Font): a family name and weight.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class PxcFont : IPXC_Font
    {
        public readonly string Name;
        public readonly bool Bold;

        public PxcFont(string name, bool bold)
        {
            Name = name;
            Bold = bold;
        }
    }
}
