// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.ExportOptions.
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

namespace DevExpress.XtraPrinting
{
    /// <summary>Settings of every export a printing system can write.</summary>
    public class ExportOptions
    {
        public PrintPreviewExportOptions PrintPreview { get; } = new PrintPreviewExportOptions();
        public EmailOptions Email { get; } = new EmailOptions();
        public CsvExportOptions Csv { get; } = new CsvExportOptions();
        public HtmlExportOptions Html { get; } = new HtmlExportOptions();
        public ImageExportOptions Image { get; } = new ImageExportOptions();
        public MhtExportOptions Mht { get; } = new MhtExportOptions();
        public PdfExportOptions Pdf { get; } = new PdfExportOptions();
        public TextExportOptions Text { get; } = new TextExportOptions();
        public XlsExportOptions Xls { get; } = new XlsExportOptions();
        public XlsxExportOptions Xlsx { get; } = new XlsxExportOptions();
    }
}
