// Stand-in for an event of the PDF-XChange editor (IPXV_Event): the client marks it handled and gives a result.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class PxvEvent : IPXV_Event
    {
        public bool Handled { get; set; }
        public int Result { get; set; }
    }
}
