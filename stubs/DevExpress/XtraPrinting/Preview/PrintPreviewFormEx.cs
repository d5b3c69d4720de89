// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Preview.PrintPreviewFormEx.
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
using System.Diagnostics;

namespace DevExpress.XtraPrinting.Preview
{
    /// <summary>The preview window of a document: its pages, printing, export to files, zoom.</summary>
    public class PrintPreviewFormEx : Form
    {
        private readonly ToolStrip toolStrip = new ToolStrip();
        private readonly ToolStripLabel pageLabel = new ToolStripLabel();
        /// <summary>
        /// Only the commands added in the constructor get an item here, so Open, Save and Zoom have
        /// none and setting their visibility changes nothing in this stub, while the DevExpress
        /// preview has buttons for them.
        /// </summary>
        private readonly Dictionary<PrintingSystemCommand, ToolStripItem> commandItems = new Dictionary<PrintingSystemCommand, ToolStripItem>();
        private PrintingSystem printingSystem;

        public PrintPreviewFormEx()
        {
            Text = "Print Preview";
            Size = new Size(900, 700);
            StartPosition = FormStartPosition.CenterScreen;
            PrintControl = new PrintControl { Dock = DockStyle.Fill };
            Controls.Add(PrintControl);

            Add(PrintingSystemCommand.Print, "Print...", () => printingSystem?.PrintPages(true, this));
            Add(PrintingSystemCommand.PrintDirect, "Quick Print", () => printingSystem?.PrintPages(false, this));
            var export = new ToolStripDropDownButton("Export To");
            commandItems[PrintingSystemCommand.ExportFile] = export;
            // This menu offers only these six formats, while the DevExpress Export To menu also
            // lists others such as image and RTF.
            AddExport(export, PrintingSystemCommand.ExportPdf, "PDF File", "pdf", (ps, f) => ps.ExportToPdf(f));
            AddExport(export, PrintingSystemCommand.ExportXlsx, "XLSX File", "xlsx", (ps, f) => ps.ExportToXlsx(f));
            AddExport(export, PrintingSystemCommand.ExportXls, "XLS File", "xls", (ps, f) => ps.ExportToXls(f));
            AddExport(export, PrintingSystemCommand.ExportCsv, "CSV File", "csv", (ps, f) => ps.ExportToCsv(f));
            AddExport(export, PrintingSystemCommand.ExportTxt, "Text File", "txt", (ps, f) => ps.ExportToText(f));
            AddExport(export, PrintingSystemCommand.ExportHtm, "HTML File", "html", (ps, f) => ps.ExportToHtml(f));
            toolStrip.Items.Add(export);
            toolStrip.Items.Add(new ToolStripSeparator());
            Add(PrintingSystemCommand.ZoomOut, "Zoom Out", () => PrintControl.Zoom /= 1.25f);
            Add(PrintingSystemCommand.ZoomIn, "Zoom In", () => PrintControl.Zoom *= 1.25f);
            toolStrip.Items.Add(new ToolStripSeparator());
            toolStrip.Items.Add(pageLabel);
            Add(PrintingSystemCommand.ClosePreview, "Close", Close);
            toolStrip.Dock = DockStyle.Top;
            Controls.Add(toolStrip);
        }

        public PrintControl PrintControl { get; }

        public PrintingSystem PrintingSystem
        {
            get { return printingSystem; }
            set
            {
                if (printingSystem != null) printingSystem.DocumentChanged -= OnDocumentChanged;
                printingSystem = value;
                PrintControl.PrintingSystem = value;
                if (printingSystem != null) printingSystem.DocumentChanged += OnDocumentChanged;
                UpdateCommands();
            }
        }

        private void OnDocumentChanged(object sender, EventArgs e)
        {
            UpdateCommands();
        }

        internal void UpdateCommands()
        {
            foreach (var pair in commandItems)
                pair.Value.Visible = printingSystem == null || printingSystem.IsVisible(pair.Key);
            int n = printingSystem?.Pages.Count ?? 0;
            pageLabel.Text = n == 1 ? "1 page" : n + " pages";
        }

        private void Add(PrintingSystemCommand command, string text, Action action)
        {
            var item = new ToolStripButton(text);
            item.Click += (s, e) => Run(action);
            commandItems[command] = item;
            toolStrip.Items.Add(item);
        }

        private void AddExport(ToolStripDropDownButton menu, PrintingSystemCommand command, string text, string ext, Action<PrintingSystem, string> write)
        {
            var item = new ToolStripMenuItem(text);
            item.Click += (s, e) => Run(() => Export(ext, write));
            commandItems[command] = item;
            menu.DropDownItems.Add(item);
        }

        private void Run(Action action)
        {
            try
            {
                action();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void Export(string ext, Action<PrintingSystem, string> write)
        {
            if (printingSystem == null) return;
            // ShowOptionsBeforeExport is never read, so no export options dialog appears in this
            // stub, unlike DevExpress, which shows one first when it is true.
            PrintPreviewExportOptions o = printingSystem.ExportOptions.PrintPreview;
            string name = (string.IsNullOrEmpty(o.DefaultFileName) ? "Document" : o.DefaultFileName) + "." + ext;
            foreach (char c in Path.GetInvalidFileNameChars()) name = name.Replace(c, '_');
            string file;
            if (o.SaveMode == SaveMode.UsingDefaultPath)
            {
                file = Path.Combine(string.IsNullOrEmpty(o.DefaultDirectory) ? Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) : o.DefaultDirectory, name);
            }
            else
            {
                using (var dlg = new SaveFileDialog { FileName = name, DefaultExt = ext, Filter = ext.ToUpperInvariant() + " files|*." + ext + "|All files|*.*" })
                {
                    if (!string.IsNullOrEmpty(o.DefaultDirectory)) dlg.InitialDirectory = o.DefaultDirectory;
                    if (dlg.ShowDialog(this) != DialogResult.OK) return;
                    file = dlg.FileName;
                }
            }
            write(printingSystem, file);
            bool open = o.ActionAfterExport == ActionAfterExport.Open
                || o.ActionAfterExport == ActionAfterExport.AskUser && MessageBox.Show(this, "Do you want to open this file?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes;
            if (open)
                Process.Start(new ProcessStartInfo(file) { UseShellExecute = true });
        }
    }
}
