// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.ReportPrintTool.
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
using DevExpress.XtraPrinting.Preview;

namespace DevExpress.XtraReports.UI
{
    /// <summary>Shows a report in the print preview window (building its document first if needed).</summary>
    public class ReportPrintTool : IDisposable
    {
        private readonly XtraReport report;

        public ReportPrintTool(XtraReport report) : this(report, true) { }

        public ReportPrintTool(XtraReport report, bool createDocument)
        {
            this.report = report;
            if (createDocument && !report.HasDocument) report.CreateDocument();
        }

        public PrintPreviewFormEx PreviewForm => report.PrintingSystem.PreviewFormEx;

        private void Prepare()
        {
            if (!report.HasDocument) report.CreateDocument();
            else report.PrintingSystem.FinishDocument();
            if (!report.ShowPreviewMarginLines) PreviewForm.PrintControl.ShowPageMargins = false;
        }

        public void ShowPreview()
        {
            Prepare();
            PreviewForm.Show();
        }

        public void ShowPreviewDialog()
        {
            Prepare();
            PreviewForm.ShowDialog();
        }

        /// <summary>
        /// Empty in this stub, so disposing releases nothing; in DevExpress, disposing the print
        /// tool also disposes the preview form it created.
        /// </summary>
        public void Dispose()
        {
        }
    }
}
