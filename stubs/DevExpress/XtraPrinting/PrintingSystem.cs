// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PrintingSystem.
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
using DevExpress.XtraPrinting.Preview;
using System.Drawing.Printing;

namespace DevExpress.XtraPrinting
{
    /// <summary>Holds a built document (pages plus the rows it shows) and previews, prints and exports it.</summary>
    public class PrintingSystem : Component
    {
        private PrintPreviewFormEx previewForm;
        internal readonly Dictionary<PrintingSystemCommand, CommandVisibility> Commands = new Dictionary<PrintingSystemCommand, CommandVisibility>();

        /// <summary>The document's data as rows (first row: captions), for the data exports.</summary>
        internal readonly List<object[]> Rows = new List<object[]>();

        public PrintingSystem() { }

        public PrintingSystem(IContainer container) : this()
        {
            container?.Add(this);
        }

        public PageList Pages { get; } = new PageList();
        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public XtraPageSettings PageSettings { get; } = new XtraPageSettings();
        public bool ShowPrintStatusDialog { get; set; } = true;
        /// <summary>
        /// Only stored: nothing in this stub checks the margins, while DevExpress shows a warning
        /// when they fall outside the printer's printable area.
        /// </summary>
        public bool ShowMarginsWarning { get; set; } = true;

        /// <summary>The preview window of this document (made on first use).</summary>
        public PrintPreviewFormEx PreviewFormEx
        {
            get
            {
                if (previewForm == null || previewForm.IsDisposed)
                    previewForm = new PrintPreviewFormEx { PrintingSystem = this };
                return previewForm;
            }
        }

        public void SetCommandVisibility(PrintingSystemCommand command, CommandVisibility visibility)
        {
            Commands[command] = visibility;
            if (previewForm != null && !previewForm.IsDisposed)
                previewForm.UpdateCommands();
        }

        internal bool IsVisible(PrintingSystemCommand command)
        {
            return !Commands.TryGetValue(command, out CommandVisibility v) || v != CommandVisibility.None;
        }

        /// <summary>Empties the document before a new one is built.</summary>
        internal void ClearDocument()
        {
            Pages.Clear();
            Rows.Clear();
        }

        /// <summary>Fills in page numbers once all pages exist and tells the preview.</summary>
        internal void FinishDocument()
        {
            int count = Pages.Count;
            for (int i = 0; i < count; i++)
                foreach (PageItem item in Pages[i].Items.Where(p => p.Kind == PageItemKind.PageInfo))
                    item.Text = string.Format(string.IsNullOrEmpty(item.Format) ? "{0}" : item.Format, i + 1, count);
            DocumentChanged?.Invoke(this, EventArgs.Empty);
        }

        internal event EventHandler DocumentChanged;

        /// <summary>Rows for the data exports; a document without rows gives its text lines instead.</summary>
        internal List<object[]> DataRows()
        {
            // When the document was built from rows, the data exports write those rows as they
            // are, whatever the pages show, unlike DevExpress, whose exports are made from the
            // document's laid-out content.
            if (Rows.Count > 0) return Rows;
            var result = new List<object[]>();
            foreach (Page page in Pages)
            {
                var texts = page.Items.Where(i => i.Kind != PageItemKind.Line && i.Kind != PageItemKind.Image && !string.IsNullOrEmpty(i.Text)).ToList();
                foreach (var line in texts.GroupBy(i => (int)Math.Round(i.Bounds.Top)).OrderBy(g => g.Key))
                    result.Add(line.OrderBy(i => i.Bounds.Left).Select(i => (object)i.Text).ToArray());
            }
            return result;
        }

        public void ExportToPdf(string path)
        {
            ExportToPdf(path, ExportOptions.Pdf);
        }

        public void ExportToPdf(string path, PdfExportOptions options)
        {
            using (FileStream fs = DataOutput.Create(path)) ExportToPdf(fs, options);
        }

        public void ExportToPdf(Stream stream)
        {
            ExportToPdf(stream, ExportOptions.Pdf);
        }

        public void ExportToPdf(Stream stream, PdfExportOptions options)
        {
            PdfOutput.Write(Pages, stream, options ?? ExportOptions.Pdf);
        }

        public void ExportToCsv(string path)
        {
            ExportToCsv(path, ExportOptions.Csv);
        }

        public void ExportToCsv(string path, CsvExportOptions options)
        {
            using (FileStream fs = DataOutput.Create(path)) ExportToCsv(fs, options);
        }

        public void ExportToCsv(Stream stream)
        {
            ExportToCsv(stream, ExportOptions.Csv);
        }

        public void ExportToCsv(Stream stream, CsvExportOptions options)
        {
            options = options ?? ExportOptions.Csv;
            DataOutput.Csv(DataRows(), stream, options.Separator, options.Encoding, false);
        }

        public void ExportToText(string path)
        {
            ExportToText(path, ExportOptions.Text);
        }

        public void ExportToText(string path, TextExportOptions options)
        {
            options = options ?? ExportOptions.Text;
            using (FileStream fs = DataOutput.Create(path)) DataOutput.Csv(DataRows(), fs, options.Separator, options.Encoding, false);
        }

        public void ExportToHtml(string path)
        {
            ExportToHtml(path, ExportOptions.Html);
        }

        public void ExportToHtml(string path, HtmlExportOptions options)
        {
            options = options ?? ExportOptions.Html;
            using (FileStream fs = DataOutput.Create(path)) DataOutput.Html(DataRows(), fs, options.Title, options.CharacterSet);
        }

        public void ExportToXls(string path)
        {
            ExportToXls(path, ExportOptions.Xls);
        }

        public void ExportToXls(string path, XlsExportOptions options)
        {
            options = options ?? ExportOptions.Xls;
            using (FileStream fs = DataOutput.Create(path)) DataOutput.Xls(DataRows(), fs, options.SheetName, options.ShowGridLines, options.TextExportMode == TextExportMode.Value);
        }

        public void ExportToXlsx(string path)
        {
            ExportToXlsx(path, ExportOptions.Xlsx);
        }

        public void ExportToXlsx(string path, XlsxExportOptions options)
        {
            options = options ?? ExportOptions.Xlsx;
            using (FileStream fs = DataOutput.Create(path)) DataOutput.Xlsx(DataRows(), fs, options.SheetName, options.ShowGridLines, options.TextExportMode == TextExportMode.Value);
        }

        public void ExportToImage(string path)
        {
            ExportToImage(path, ExportOptions.Image.Format);
        }

        /// <summary>Writes the first page as an image (the pages one below the other for a multi-page document).</summary>
        public void ExportToImage(string path, System.Drawing.Imaging.ImageFormat format)
        {
            if (Pages.Count == 0) throw new InvalidOperationException("The document has no pages.");
            float dpi = ExportOptions.Image.Resolution;
            var bitmaps = Pages.Select(p => PageRenderer.ToBitmap(p, dpi)).ToList();
            using (var all = new Bitmap(bitmaps.Max(b => b.Width), bitmaps.Sum(b => b.Height)))
            {
                using (Graphics g = Graphics.FromImage(all))
                {
                    int y = 0;
                    foreach (Bitmap b in bitmaps)
                    {
                        g.DrawImage(b, 0, y, b.Width, b.Height);
                        y += b.Height;
                        b.Dispose();
                    }
                }
                using (FileStream fs = DataOutput.Create(path)) all.Save(fs, format ?? System.Drawing.Imaging.ImageFormat.Png);
            }
        }

        /// <summary>Sends the pages to a printer; with a dialog unless printing straight to the default printer.</summary>
        internal void PrintPages(bool showDialog, IWin32Window owner)
        {
            using (var doc = new PrintDocument())
            {
                // Only the orientation reaches the printer; the paper kind and margins in
                // PageSettings are not passed on, unlike DevExpress, which prints with the
                // document's page settings.
                doc.DefaultPageSettings.Landscape = PageSettings.Landscape;
                if (!ShowPrintStatusDialog) doc.PrintController = new StandardPrintController();
                int index = 0;
                doc.BeginPrint += (s, e) => index = 0;
                doc.PrintPage += (s, e) =>
                {
                    if (index < Pages.Count) PageRenderer.Draw(e.Graphics, Pages[index], e.Graphics.DpiX / 100f);
                    index++;
                    e.HasMorePages = index < Pages.Count;
                };
                if (showDialog)
                {
                    using (var dlg = new PrintDialog { Document = doc, UseEXDialog = true })
                    {
                        if (dlg.ShowDialog(owner) != DialogResult.OK) return;
                    }
                }
                doc.Print();
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && previewForm != null && !previewForm.IsDisposed)
                previewForm.Dispose();
            base.Dispose(disposing);
        }
    }
}
