// Stand-in for the VSPDFEditorX ActiveX's printer object: prints the editor's pages (all, the current one or
// the selected ones, i.e. the current one) through the print dialog and System.Drawing.Printing.
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace VSPDFEditorX
{
    public class VSPDFPrinterObj
    {
        private readonly AxVSPDFEditorX.AxVSPDFEdit editor;

        internal VSPDFPrinterObj(AxVSPDFEditorX.AxVSPDFEdit editor) { this.editor = editor; }

        public TxVSPDFPrintWhat printWhat { get; set; }

        public void printWithDialog()
        {
            var pages = new List<int>();
            if (printWhat == TxVSPDFPrintWhat.vsPrintAll)
                for (int i = 1; i <= editor.pageCount; i++) pages.Add(i);
            else
                pages.Add(editor.CurrentPage);
            if (pages.Count == 0 || pages[0] < 1)
                return;
            int next = 0;
            using (var document = new PrintDocument { DocumentName = System.IO.Path.GetFileName(editor.Filename ?? "") })
            using (var dialog = new PrintDialog { Document = document, UseEXDialog = true })
            {
                document.PrintPage += (s, e) =>
                {
                    using (Bitmap page = editor.RenderPage(pages[next], 150))
                    {
                        Rectangle area = e.MarginBounds;
                        double scale = System.Math.Min((double)area.Width / page.Width, (double)area.Height / page.Height);
                        e.Graphics.DrawImage(page, area.X, area.Y, (int)(page.Width * scale), (int)(page.Height * scale));
                    }
                    next++;
                    e.HasMorePages = next < pages.Count;
                };
                if (dialog.ShowDialog() == DialogResult.OK)
                    document.Print();
            }
        }
    }
}
