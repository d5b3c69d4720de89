// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PrintableComponentLink.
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
using DevExpress.XtraPrinting.Native;
using System.Drawing.Printing;

namespace DevExpress.XtraPrinting
{
    /// <summary>Builds a printing system's document from a component that shows rows (a grid): one table
    /// row per data row, the header row and page header/footer repeated on every page.</summary>
    public class PrintableComponentLink : Component
    {
        public PrintableComponentLink() { }

        public PrintableComponentLink(PrintingSystem ps) : this()
        {
            PrintingSystem = ps;
        }

        public IComponent Component { get; set; }
        public PrintingSystem PrintingSystem { get; set; }
        public bool Landscape { get; set; }
        public PaperKind PaperKind { get; set; } = PaperKind.Letter;
        public Margins Margins { get; set; } = new Margins(100, 100, 100, 100);
        public PageHeaderFooter PageHeaderFooter { get; set; } = new PageHeaderFooter();

        public void CreateDocument()
        {
            if (PrintingSystem == null) PrintingSystem = new PrintingSystem();
            PrintingSystem ps = PrintingSystem;
            ps.ClearDocument();
            ps.PageSettings.Landscape = Landscape;
            if (PaperKind != PaperKind.Letter || ps.PageSettings.PaperKind == PaperKind.Custom) ps.PageSettings.PaperKind = PaperKind;
            ps.PageSettings.Margins = Margins;
            SizeF size = ps.PageSettings.PageSize;
            var content = new RectangleF(Margins.Left, Margins.Top, size.Width - Margins.Left - Margins.Right, size.Height - Margins.Top - Margins.Bottom);

            ComponentTable.Read(Component, out List<string> captions, out List<object[]> rows);
            ps.Rows.Add(captions.Cast<object>().ToArray());
            ps.Rows.AddRange(rows);

            Font font = (Component as System.Windows.Forms.Control)?.Font ?? new Font("Tahoma", 8.25f);
            var headerFont = new Font(font, FontStyle.Bold);
            Block header = null;
            List<Block> blocks = captions.Count == 0 ? new List<Block>() : TableBuilder.Build(captions, rows, content.Width, font, headerFont, out header);

            // The header and footer texts are placed as written, so placeholders such as [Page #
            // of Pages #] print literally in this stub, while DevExpress replaces them with page
            // numbers on each page.
            Block pageHeader = PageHeaderFooter.AreaBlock(PageHeaderFooter.Header, content.Width);
            Block pageFooter = PageHeaderFooter.AreaBlock(PageHeaderFooter.Footer, content.Width);
            var flow = new PageFlow(ps, size, content);
            flow.PageStarted = (page, f) =>
            {
                float top = 0;
                f.Place(page, pageHeader, content.Top);
                top += pageHeader.Height;
                if (header != null)
                {
                    f.Place(page, header, content.Top + top);
                    top += header.Height;
                }
                f.Place(page, pageFooter, content.Bottom - pageFooter.Height + 10f);
                return Tuple.Create(top, pageFooter.Height);
            };
            foreach (Block b in blocks) flow.Add(b);
            flow.Finish();
            ps.FinishDocument();
        }

        public void ShowPreview()
        {
            if (PrintingSystem == null || PrintingSystem.Pages.Count == 0) CreateDocument();
            PrintingSystem.PreviewFormEx.Show();
        }

        public void ShowPreviewDialog()
        {
            if (PrintingSystem == null || PrintingSystem.Pages.Count == 0) CreateDocument();
            PrintingSystem.PreviewFormEx.ShowDialog();
        }
    }
}
