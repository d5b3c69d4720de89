// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XtraReport.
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
using DevExpress.Drawing;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Drawing;
using DevExpress.XtraReports.Native;
using System.Drawing.Printing;

namespace DevExpress.XtraReports.UI
{
    /// <summary>A banded report: lays its bands out over the rows of its data source into pages
    /// (CreateDocument), which it previews, prints and exports through its printing system.</summary>
    public class XtraReport : Band, ISupportInitialize
    {
        public XtraReport()
        {
            Bands = new BandCollection(this);
        }

        public BandCollection Bands { get; }
        public object DataSource { get; set; }
        public string DataMember { get; set; } = "";
        public DXMargins Margins { get; set; } = new DXMargins(100, 100, 100, 100);
        public float PageWidthF { get; set; }
        public float PageHeightF { get; set; }
        public PaperKind PaperKind { get; set; } = PaperKind.Letter;
        public bool Landscape { get; set; }
        public ReportUnit ReportUnit { get; set; }
        public bool ShowPreviewMarginLines { get; set; } = true;
        public float SnapGridSize { get; set; }
        public int SnapGridStepCount { get; set; }
        public string Version { get; set; }
        public DevExpress.XtraReports.ScriptLanguage ScriptLanguage { get; set; }
        public XRControlStyleSheet StyleSheet { get; } = new XRControlStyleSheet();
        public WatermarkCollection Watermarks { get; } = new WatermarkCollection();
        public FormattingRuleCollection FormattingRuleSheet { get; } = new FormattingRuleCollection();

        /// <summary>Page width in report units (the paper's unless PageWidthF is set).</summary>
        public int PageWidth
        {
            get { return (int)Math.Round(PageSizeHundredths.Width * Dpi / 100f); }
        }

        internal SizeF PageSizeHundredths
        {
            get
            {
                float k = 100f / Dpi;
                SizeF paper = XtraPageSettings.PaperSize(PaperKind);
                if (Landscape) paper = new SizeF(paper.Height, paper.Width);
                return new SizeF(PageWidthF > 0 ? PageWidthF * k : paper.Width, PageHeightF > 0 ? PageHeightF * k : paper.Height);
            }
        }

        private PrintingSystem printingSystem;

        public PrintingSystem PrintingSystem => printingSystem ?? (printingSystem = new PrintingSystem());

        public ExportOptions ExportOptions => PrintingSystem.ExportOptions;

        /// <summary>The built pages; pages added from other reports show in this report's preview.</summary>
        public PageList Pages => PrintingSystem.Pages;

        public void CreateDocument()
        {
            new ReportBuilder(this).Build();
        }

        internal bool HasDocument => Pages.Count > 0;

        public void BeginInit() { }

        public void EndInit() { }
    }
}
