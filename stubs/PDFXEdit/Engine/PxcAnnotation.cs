// Stand-in for an annotation of the PDF-XChange editor core (IPXC_Annotation): a free-text box whose data, once
// set, is drawn on its page (PDFsharp) in its rectangle, font and size, on its colour.
using System;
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
                // PDFsharp looks for a font's file by its name; where this system has none and the host set no font resolver,
                // its fail-safe fonts draw the text.
                if (PdfSharp.Fonts.GlobalFontSettings.FontResolver == null && PdfSharp.Fonts.GlobalFontSettings.FallbackFontResolver == null)
                    PdfSharp.Fonts.GlobalFontSettings.FallbackFontResolver = new PdfSharp.Snippets.Font.FailsafeFontResolver();
                using (PdfDocument document = page.Document.Open())
                {
                    PdfPage target = document.Pages[page.Index];
                    using (XGraphics g = XGraphics.FromPdfPage(target, XGraphicsPdfPageOptions.Append))
                    {
                        var font = new XFont(text.Font == null ? "Arial" : text.Font.Name, text.DefaultFontSize > 0 ? text.DefaultFontSize : 12, text.Font != null && text.Font.Bold ? XFontStyleEx.Bold : XFontStyleEx.Regular);
                        double height = target.Height.Point;
                        // The editor takes a rectangle whose top and bottom (or left and right) are given the other way round as well.
                        var box = new XRect(Math.Min(rect.left, rect.right), height - Math.Max(rect.top, rect.bottom), Math.Abs(rect.right - rect.left), Math.Abs(rect.top - rect.bottom));
                        // The annotation's colour (an editor colour) fills its box; the text is black.
                        if (text.Color is AuxColor)
                        {
                            Color fill = ((AuxColor)text.Color).Value;
                            g.DrawRectangle(new XSolidBrush(XColor.FromArgb(fill.R, fill.G, fill.B)), box);
                        }
                        new XTextFormatter(g).DrawString(text.Contents, font, XBrushes.Black, box);
                    }
                    page.Document.Store(document);
                }
            }
        }
    }
}
