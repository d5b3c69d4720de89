// Stand-in for the data of a PDF-XChange editor free-text annotation (IPXC_AnnotData_FreeText).
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class FreeTextData : IPXC_AnnotData_FreeText
    {
        public string Contents { get; set; }
        public IPXC_Font DefaultFont { get; set; }
        public double DefaultFontSize { get; set; } = 12;
        public object Color { get; set; }
        public PxcFont Font { get { return DefaultFont as PxcFont; } }
    }
}
