// Stand-in for a page of a PDF-XChange editor core document (IPXC_Page): takes new (free-text) annotations.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class PxcPage : IPXC_Page
    {
        public readonly PxcDocument Document;
        public readonly int Index;

        public PxcPage(PxcDocument document, int index)
        {
            Document = document;
            Index = index;
        }

        /// <summary>A new annotation in rect (points, PDF coordinates); its text goes on the page when its data is set.</summary>
        public IPXC_Annotation InsertNewAnnot(int type, ref PXC_Rect rect, int index)
        {
            return new PxcAnnotation(this, rect);
        }
    }
}
