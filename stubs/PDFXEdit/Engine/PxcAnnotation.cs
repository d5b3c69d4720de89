// Stand-in for an annotation of the PDF-XChange editor core (IPXC_Annotation): a free-text box whose data, once
// set, is drawn on its page (PDFsharp) in its rectangle, font, size and colour.
using System.Drawing;
using PDFXEdit;
using PdfSharp.Drawing;
using PdfSharp.Drawing.Layout;
using PdfSharp.Pdf;

namespace PDFXEditStandIn
{
    public sealed class PxcAnnotation : IPXC_Annotation
    {
        private readonly PxcPage page;
        private readonly PXC_Rect rect;
        private IPXC_AnnotData data = new FreeTextData();

        public PxcAnnotation(PxcPage page, PXC_Rect rect)
        {
            this.page = page;
            this.rect = rect;
        }

        public IPXC_AnnotData Data
        {
            get { return data; }
            set
            {
                data = value;
                var text = value as FreeTextData;
                if (text == null || string.IsNullOrEmpty(text.Contents))
                    return;
                using (PdfDocument document = page.Document.Open())
                {
                    PdfPage target = document.Pages[page.Index];
                    using (XGraphics g = XGraphics.FromPdfPage(target, XGraphicsPdfPageOptions.Append))
                    {
                        var font = new XFont(text.Font == null ? "Arial" : text.Font.Name, text.DefaultFontSize > 0 ? text.DefaultFontSize : 12, text.Font != null && text.Font.Bold ? XFontStyleEx.Bold : XFontStyleEx.Regular);
                        double height = target.Height.Point;
                        var box = new XRect(rect.left, height - rect.top, rect.right - rect.left, rect.top - rect.bottom);
                        Color colour = text.Color is Color ? (Color)text.Color : Color.Black;
                        new XTextFormatter(g).DrawString(text.Contents, font, new XSolidBrush(XColor.FromArgb(colour.R, colour.G, colour.B)), box);
                    }
                    page.Document.Store(document);
                }
            }
        }
    }
}
