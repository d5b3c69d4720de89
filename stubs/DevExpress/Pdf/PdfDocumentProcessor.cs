// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfDocumentProcessor.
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
using PdfSharp.Pdf.IO;
using PdfSharp.Pdf.Security;

namespace DevExpress.Pdf
{
    /// <summary>Loads, changes (graphics on pages) and saves PDF files through PDFsharp, encrypted on request.</summary>
    public class PdfDocumentProcessor : IDisposable
    {
        public event PdfPasswordRequestedEventHandler PasswordRequested;

        public PdfDocument Document { get; private set; }

        /// <summary>Loads a PDF; an encrypted one raises PasswordRequested and, as no password is given, fails.</summary>
        public void LoadDocument(string path)
        {
            LoadDocument(new MemoryStream(File.ReadAllBytes(path)));
        }

        public void LoadDocument(Stream stream)
        {
            CloseDocument();
            var copy = new MemoryStream();
            stream.CopyTo(copy);
            copy.Position = 0;
            bool asked = false;
            PdfSharp.Pdf.PdfDocument doc;
            try
            {
                doc = PdfReader.Open(copy, PdfDocumentOpenMode.Modify, args =>
                {
                    asked = true;
                    // Handlers have no way to answer, since these arguments are empty and the load
                    // is aborted right after, unlike DevExpress, whose handler can set a password
                    // that the file is then opened with.
                    PasswordRequested?.Invoke(this, new PdfPasswordRequestedEventArgs());
                    args.Abort = true;
                });
            }
            catch (Exception ex)
            {
                if (!asked) throw;
                throw new UnauthorizedAccessException("The document is protected by a password and none was given.", ex);
            }
            if (doc == null)
                throw new UnauthorizedAccessException("The document is protected by a password and none was given.");
            Document = new PdfDocument(doc);
        }

        /// <summary>Adds the pages of another PDF after the pages of the loaded one.</summary>
        public void AppendDocument(Stream stream)
        {
            var copy = new MemoryStream();
            stream.CopyTo(copy);
            copy.Position = 0;
            using (var other = PdfReader.Open(copy, PdfDocumentOpenMode.Import))
            {
                foreach (var page in other.Pages)
                    Document.Document.AddPage(page);
            }
            Document = new PdfDocument(Document.Document);
        }

        public void AppendDocument(string path)
        {
            using (var fs = File.OpenRead(path)) AppendDocument(fs);
        }

        public void CloseDocument()
        {
            Document?.Document.Dispose();
            Document = null;
        }

        public void SaveDocument(string path)
        {
            SaveDocument(path, null);
        }

        public void SaveDocument(string path, PdfSaveOptions options)
        {
            using (var ms = new MemoryStream())
            {
                SaveDocument(ms, options);
                File.WriteAllBytes(path, ms.ToArray());
            }
        }

        public void SaveDocument(Stream stream)
        {
            SaveDocument(stream, null);
        }

        public void SaveDocument(Stream stream, PdfSaveOptions options)
        {
            if (Document == null) throw new InvalidOperationException("No document is loaded.");
            // PDFsharp writes a document only once: save its bytes, keep holding a fresh copy of them,
            // and encrypt another copy when asked to.
            byte[] bytes;
            using (var ms = new MemoryStream())
            {
                Document.Document.Save(ms, false);
                bytes = ms.ToArray();
            }
            Document.Document.Dispose();
            // Document becomes a new instance after every save, so PdfPage objects taken from
            // Document.Pages before it still refer to the disposed copy, unlike DevExpress, where
            // the loaded document stays the same object across saves.
            Document = new PdfDocument(PdfReader.Open(new MemoryStream(bytes), PdfDocumentOpenMode.Modify));
            PdfEncryptionOptions enc = options?.EncryptionOptions;
            if (enc == null)
            {
                stream.Write(bytes, 0, bytes.Length);
                return;
            }
            using (PdfSharp.Pdf.PdfDocument doc = PdfReader.Open(new MemoryStream(bytes), PdfDocumentOpenMode.Modify))
            {
                PdfStandardSecurityHandler h = doc.SecurityHandler;
                if (enc.Algorithm == PdfEncryptionAlgorithm.ARC4) h.SetEncryptionToV2With128Bits();
                else if (enc.Algorithm == PdfEncryptionAlgorithm.AES256) h.SetEncryptionToV5(true);
                else h.SetEncryptionToV4UsingAES(true);
                PdfSecuritySettings s = doc.SecuritySettings;
                s.OwnerPassword = enc.OwnerPasswordString ?? "";
                s.UserPassword = enc.UserPasswordString ?? "";
                s.PermitModifyDocument = enc.ModificationPermissions == PdfDocumentModificationPermissions.Allowed;
                s.PermitAssembleDocument = enc.ModificationPermissions != PdfDocumentModificationPermissions.NotAllowed;
                s.PermitAnnotations = enc.ModificationPermissions == PdfDocumentModificationPermissions.Allowed;
                s.PermitFormsFill = enc.ModificationPermissions == PdfDocumentModificationPermissions.Allowed;
                s.PermitPrint = enc.PrintingPermissions != PdfDocumentPrintingPermissions.NotAllowed;
                s.PermitFullQualityPrint = enc.PrintingPermissions == PdfDocumentPrintingPermissions.Allowed;
                doc.Save(stream, false);
            }
        }

        /// <summary>Takes a page (numbered from 1) out of the loaded document.</summary>
        public void DeletePage(int pageNumber)
        {
            Document.Document.Pages.RemoveAt(pageNumber - 1);
            Document = new PdfDocument(Document.Document);
        }

        /// <summary>Graphics to draw onto pages of the loaded document.</summary>
        public PdfGraphics CreateGraphics()
        {
            return new PdfGraphics();
        }

        public void Dispose()
        {
            CloseDocument();
        }
    }
}
