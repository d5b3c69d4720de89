// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfDocument.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace DevExpress.Pdf
{
    /// <summary>The PDF document a processor holds.</summary>
    public class PdfDocument
    {
        internal readonly PdfSharp.Pdf.PdfDocument Document;

        internal PdfDocument(PdfSharp.Pdf.PdfDocument document)
        {
            Document = document;
            Pages = document.Pages.Cast<PdfSharp.Pdf.PdfPage>().Select(p => new PdfPage(p)).ToList();
        }

        public IList<PdfPage> Pages { get; }
    }
}
