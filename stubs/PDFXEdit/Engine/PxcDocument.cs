// Stand-in for a PDF document of the PDF-XChange editor's core (IPXC_Document): the file's bytes, opened with
// PDFsharp to check permissions and passwords, to put annotations on pages, to compress and to write it out.
using System;
using System.IO;
using PDFXEdit;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace PDFXEditStandIn
{
    public sealed class PxcDocument : IPXC_Document
    {
        public byte[] Data;
        public string Password = "";
        public bool Modified;

        public PxcDocument(byte[] data) { Data = data; }

        public PdfDocument Open(PdfDocumentOpenMode mode = PdfDocumentOpenMode.Modify)
        {
            return string.IsNullOrEmpty(Password) ? PdfReader.Open(new MemoryStream(Data), mode) : PdfReader.Open(new MemoryStream(Data), Password, mode);
        }

        /// <summary>Writes an edited PDFsharp document back as this document's bytes.</summary>
        public void Store(PdfDocument document)
        {
            var output = new MemoryStream();
            document.Save(output, false);
            Data = output.ToArray();
            Password = "";
            Modified = true;
        }

        public bool CanOpen()
        {
            try
            {
                using (Open()) return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>Granted when the document opens with this password (then kept), else denied.</summary>
        public PXC_PermStatus AuthorizeWithPassword(string password)
        {
            string before = Password;
            Password = password ?? "";
            if (CanOpen())
                return PXC_PermStatus.Perm_ReqGranted;
            Password = before;
            return PXC_PermStatus.Perm_ReqDenied;
        }

        /// <summary>Granted when the document opens for changing with the password given so far.</summary>
        public PXC_PermStatus RequestPermission(PXC_RequestObj obj, PXC_RequestOper oper, int flags = 0)
        {
            return CanOpen() ? PXC_PermStatus.Perm_ReqGranted : PXC_PermStatus.Perm_ReqDenied;
        }

        public IPXC_Page Pages(int index) { return new PxcPage(this, index); }

        public IPXC_Font CreateNewFont(string name, int flags, int weight) { return new PxcFont(name, weight >= 700); }

        /// <summary>Writes the document to a file name of the editor, a stream, or a path.</summary>
        public void WriteTo(object target, object progress = null, int flags = 0)
        {
            if (target is AfsName)
                File.WriteAllBytes(((AfsName)target).Path, Data);
            else if (target is IStream)
                ((IStream)target).Write(Data, Data.Length);
            else if (target is Stream)
                ((Stream)target).Write(Data, 0, Data.Length);
            else if (target is string)
                File.WriteAllBytes((string)target, Data);
            else
                throw new ArgumentException("Unknown target.");
            Modified = false;
        }

        public void WriteToFile(string path, object progress = null, int flags = 0) { WriteTo(path); }

        public void Compress()
        {
            using (PdfDocument document = Open())
            {
                document.Options.CompressContentStreams = true;
                document.Options.NoCompression = false;
                document.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression;
                Store(document);
            }
        }

        public void Close() { }
    }
}
