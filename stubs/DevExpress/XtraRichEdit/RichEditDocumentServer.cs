// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.RichEditDocumentServer.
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
using DevExpress.XtraRichEdit.Native;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraRichEdit
{
    /// <summary>A document without a window: loads a file (RTF, text, HTML, .docx, .odt) and writes it as PDF.</summary>
    public class RichEditDocumentServer : IDisposable
    {
        private string text = "";

        public void LoadDocument(string path)
        {
            using (var fs = File.OpenRead(path)) LoadDocument(fs, DocumentText.FromExtension(path));
        }

        public void LoadDocument(Stream stream, DocumentFormat format)
        {
            text = DocumentText.Read(stream, format);
        }

        /// <summary>Writes the document's text as PDF pages (Letter, one-inch margins).</summary>
        public void ExportToPdf(Stream stream)
        {
            using (var ps = new PrintingSystem())
            {
                TextPages.Build(ps, text, new Font("Times New Roman", 11f));
                ps.ExportToPdf(stream);
            }
        }

        public void Dispose()
        {
            text = "";
        }
    }
}
