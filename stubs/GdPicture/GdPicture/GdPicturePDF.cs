// Stand-in for GdPicture's GdPicture.GdPicturePDF: a PDF document loaded, made from images, saved (PDFsharp),
// its pages rendered (PDFium through Docnet.Core), its signature fields read and checked (the CMS signature
// over the signed byte ranges, System.Security's SignedCms) and removed. Licence-key calls do nothing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Security.Cryptography.Pkcs;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using GdPictureStandIn;
using PdfPages = GdPictureStandIn.PdfPages;
using PdfWriter = GdPictureStandIn.PdfWriter;
using PdfSharp.Pdf;
using PdfSharp.Pdf.AcroForms;
using PdfSharp.Pdf.Advanced;
using PdfSharp.Pdf.IO;

namespace GdPicture
{
    /// <summary>
    /// Holds the PDF either as its raw bytes (data) or as an opened PDFsharp document (document).
    /// Edits clear the bytes, and reading Bytes writes the document out, disposes it and leaves it
    /// to be reopened from those bytes on next need. Most calls run through Do, which turns an
    /// exception into a status kept for GetStat, so a failed call returns a default value instead
    /// of throwing. Signature calls collect signed /Sig fields by walking the AcroForm field tree,
    /// so signature indexes follow that order. Checking a signature runs the CMS check again over
    /// the two byte ranges the signature names.
    /// </summary>
    public class GdPicturePDF : IDisposable
    {
        private byte[] data;
        private PdfDocument document;
        private int currentPage = 1;
        private string creator;
        private GdPictureStatus status = GdPictureStatus.OK;

        public void SetLicenseNumber(string key) { }

        public GdPictureStatus GetStat() { return status; }

        private GdPictureStatus Do(Action action)
        {
            try
            {
                action();
                status = GdPictureStatus.OK;
            }
            catch (FileNotFoundException) { status = GdPictureStatus.FileNotFound; }
            catch (ArgumentException) { status = GdPictureStatus.InvalidParameter; }
            catch (Exception) { status = GdPictureStatus.PDFError; }
            return status;
        }

        public GdPictureStatus NewPDF()
        {
            return Do(() =>
            {
                CloseDocument();
                document = new PdfDocument();
                data = null;
            });
        }

        public GdPictureStatus LoadFromFile(string path, bool loadInMemory)
        {
            return Do(() =>
            {
                CloseDocument();
                data = File.ReadAllBytes(path);
                if (!PdfPages.IsPdf(data))
                    throw new InvalidDataException("Not a PDF file.");
                currentPage = 1;
            });
        }

        /// <summary>The PDFsharp document, opened on first need (an encrypted file stays unopened).</summary>
        private PdfDocument Document
        {
            get
            {
                if (document == null && data != null)
                    document = PdfReader.Open(new MemoryStream(data), PdfDocumentOpenMode.Modify);
                if (document == null)
                    throw new InvalidOperationException("No document is loaded.");
                return document;
            }
        }

        /// <summary>The file's bytes: as loaded, or the edited document written out.</summary>
        private byte[] Bytes
        {
            get
            {
                if (data == null && document != null)
                {
                    var output = new MemoryStream();
                    document.Save(output, false);
                    document.Dispose();
                    document = null;
                    data = output.ToArray();
                }
                if (data == null)
                    throw new InvalidOperationException("No document is loaded.");
                return data;
            }
        }

        /// <summary>
        /// Only a text search for "/Encrypt" in the raw bytes, and it gives false after any edit
        /// until the bytes are written out again; GdPicture reads the file's encryption setting
        /// instead.
        /// </summary>
        public bool IsEncrypted()
        {
            if (data == null)
                return false;
            return Encoding.ASCII.GetString(data).Contains("/Encrypt");
        }

        public int GetPageCount()
        {
            int count = 0;
            Do(() => count = document != null && data == null ? document.PageCount : PdfPages.PageCount(Bytes, null));
            return count;
        }

        /// <summary>Selects the page (1-based) that rendering works on.</summary>
        public GdPictureStatus SelectPage(int page)
        {
            return Do(() =>
            {
                if (page < 1 || page > GetPageCount())
                    throw new ArgumentException("No such page.");
                currentPage = page;
            });
        }

        public int RenderPageToGdPictureImage(int dpi, bool renderFormFields)
        {
            return RenderPageToGdPictureImageEx(dpi, renderFormFields);
        }

        /// <summary>
        /// renderFormFields is ignored here, whereas GdPicture draws form fields only when it is
        /// true.
        /// </summary>
        public int RenderPageToGdPictureImageEx(float dpi, bool renderFormFields)
        {
            int id = 0;
            Do(() => id = ImageStore.Add(PdfPages.Render(Bytes, null, currentPage - 1, dpi)));
            return id;
        }

        /// <summary>Adds a page holding the image.</summary>
        public GdPictureStatus AddImageFromGdPictureImage(int imageId, bool imageMask, bool drawImage)
        {
            return Do(() =>
            {
                GdImage image = ImageStore.Get(imageId);
                if (image == null)
                    throw new ArgumentException("No image with id " + imageId + ".");
                PdfDocument doc = Document;
                PdfWriter.AddImagePage(doc, image.Current);
                data = null;
            });
        }

        public GdPictureStatus SetCreator(string value)
        {
            creator = value;
            return Do(() => { Document.Info.Creator = value; data = null; });
        }

        public GdPictureStatus SaveToFile(string path)
        {
            return Do(() =>
            {
                if (creator != null)
                {
                    Document.Info.Creator = creator;
                    data = null;
                }
                File.WriteAllBytes(path, Bytes);
            });
        }

        public GdPictureStatus CloseDocument()
        {
            if (document != null)
                document.Dispose();
            document = null;
            data = null;
            return status = GdPictureStatus.OK;
        }

        public void Dispose() { CloseDocument(); }

        // ---- digital signatures ----

        private List<PdfDictionary> SignatureFields()
        {
            var fields = new List<PdfDictionary>();
            PdfDictionary catalog = Document.Internals.Catalog;
            PdfDictionary form = catalog.Elements.GetDictionary("/AcroForm");
            PdfArray array = form == null ? null : form.Elements.GetArray("/Fields");
            if (array != null)
                Collect(array, fields);
            return fields;
        }

        private static void Collect(PdfArray array, List<PdfDictionary> fields)
        {
            foreach (PdfItem item in array)
            {
                PdfDictionary field = (item is PdfReference ? ((PdfReference)item).Value : item) as PdfDictionary;
                if (field == null)
                    continue;
                if (field.Elements.GetName("/FT") == "/Sig" && field.Elements.GetDictionary("/V") != null)
                    fields.Add(field);
                PdfArray kids = field.Elements.GetArray("/Kids");
                if (kids != null)
                    Collect(kids, fields);
            }
        }

        public int GetSignatureCount()
        {
            int count = 0;
            Do(() => count = IsEncrypted() ? 0 : SignatureFields().Count);
            return count;
        }

        /// <summary>
        /// What signature idx (0-based) says: signer, reason, place, contact, date, its box on the page
        /// (points), page number, whether the file was changed after it, whether the CMS signature over
        /// the signed bytes checks out, and the signing certificate.
        /// </summary>
        public GdPictureStatus GetSignatureProperties(int idx, ref string name, ref string reason, ref string location, ref string contactInfo, ref string date,
            ref float left, ref float top, ref float right, ref float bottom, ref int page, ref bool documentModified, ref bool valid,
            ref string certificateName, ref string certificateDNSIssuer, ref DateTime certificateValidFrom, ref DateTime certificateValidTo,
            ref string certificateIssuer, ref int certificateKeyUsage, ref DateTime signingTime)
        {
            string n = "", r = "", l = "", c = "", d = "", cn = "", cdi = "", ci = "";
            float x1 = 0, y1 = 0, x2 = 0, y2 = 0;
            int p = 0, ku = 0;
            bool modified = false, ok = false;
            DateTime from = DateTime.MinValue, to = DateTime.MinValue, when = DateTime.MinValue;
            GdPictureStatus result = Do(() =>
            {
                byte[] file = Bytes;
                PdfDictionary field = SignatureFields()[idx];
                PdfDictionary value = field.Elements.GetDictionary("/V");
                n = value.Elements.GetString("/Name");
                r = value.Elements.GetString("/Reason");
                l = value.Elements.GetString("/Location");
                c = value.Elements.GetString("/ContactInfo");
                d = value.Elements.GetString("/M");
                when = PdfDate(d);
                PdfArray rect = field.Elements.GetArray("/Rect");
                if (rect != null && rect.Elements.Count == 4)
                {
                    x1 = (float)rect.Elements.GetReal(0); y1 = (float)rect.Elements.GetReal(1);
                    x2 = (float)rect.Elements.GetReal(2); y2 = (float)rect.Elements.GetReal(3);
                }
                p = PageOf(field);
                PdfArray range = value.Elements.GetArray("/ByteRange");
                byte[] contents = ContentsBytes(value);
                if (range != null && range.Elements.Count == 4 && contents != null)
                {
                    int a = range.Elements.GetInteger(0), alen = range.Elements.GetInteger(1), b = range.Elements.GetInteger(2), blen = range.Elements.GetInteger(3);
                    modified = b + blen < file.Length;
                    var signedBytes = new byte[alen + blen];
                    Array.Copy(file, a, signedBytes, 0, alen);
                    Array.Copy(file, b, signedBytes, alen, blen);
                    var cms = new SignedCms(new ContentInfo(signedBytes), true);
                    try
                    {
                        cms.Decode(contents);
                        cms.CheckSignature(true);
                        ok = true;
                    }
                    catch (Exception) { ok = false; }
                    if (cms.Certificates.Count > 0)
                    {
                        X509Certificate2 cert = cms.SignerInfos.Count > 0 && cms.SignerInfos[0].Certificate != null ? cms.SignerInfos[0].Certificate : cms.Certificates[0];
                        cn = cert.GetNameInfo(X509NameType.SimpleName, false);
                        cdi = cert.IssuerName.Name;
                        ci = cert.GetNameInfo(X509NameType.SimpleName, true);
                        from = cert.NotBefore;
                        to = cert.NotAfter;
                        foreach (X509Extension ext in cert.Extensions)
                            if (ext is X509KeyUsageExtension)
                                ku = (int)((X509KeyUsageExtension)ext).KeyUsages;
                    }
                }
            });
            name = n; reason = r; location = l; contactInfo = c; date = d;
            left = x1; top = y2; right = x2; bottom = y1; page = p;
            documentModified = modified; valid = ok;
            certificateName = cn; certificateDNSIssuer = cdi; certificateIssuer = ci; certificateKeyUsage = ku;
            certificateValidFrom = from; certificateValidTo = to; signingTime = when;
            return result;
        }

        /// <summary>Removes signature idx (0-based): its field and its widget on the page.</summary>
        public GdPictureStatus RemoveSignature(int idx)
        {
            return Do(() =>
            {
                PdfDictionary field = SignatureFields()[idx];
                PdfDictionary form = Document.Internals.Catalog.Elements.GetDictionary("/AcroForm");
                RemoveFrom(form.Elements.GetArray("/Fields"), field);
                foreach (PdfPage pdfPage in Document.Pages)
                    RemoveFrom(pdfPage.Elements.GetArray("/Annots"), field);
                data = null;
            });
        }

        private static void RemoveFrom(PdfArray array, PdfDictionary item)
        {
            if (array == null)
                return;
            for (int i = array.Elements.Count - 1; i >= 0; i--)
            {
                PdfItem element = array.Elements[i];
                PdfObject target = element is PdfReference ? ((PdfReference)element).Value : element as PdfObject;
                if (ReferenceEquals(target, item))
                    array.Elements.RemoveAt(i);
                else if (target is PdfDictionary && ((PdfDictionary)target).Elements.GetArray("/Kids") != null)
                    RemoveFrom(((PdfDictionary)target).Elements.GetArray("/Kids"), item);
            }
        }

        private int PageOf(PdfDictionary field)
        {
            for (int i = 0; i < Document.PageCount; i++)
            {
                PdfArray annots = Document.Pages[i].Elements.GetArray("/Annots");
                if (annots == null)
                    continue;
                foreach (PdfItem item in annots)
                    if (ReferenceEquals(item is PdfReference ? ((PdfReference)item).Value : item, field))
                        return i + 1;
            }
            return 0;
        }

        private static byte[] ContentsBytes(PdfDictionary value)
        {
            PdfItem item = value.Elements["/Contents"];
            if (item is PdfReference)
                item = ((PdfReference)item).Value;
            PdfString text = item as PdfString;
            if (text == null)
                return null;
            byte[] bytes = Encoding.GetEncoding(28591).GetBytes(text.Value);
            int length = bytes.Length;
            while (length > 0 && bytes[length - 1] == 0)
                length--;
            Array.Resize(ref bytes, length);
            return bytes;
        }

        /// <summary>A PDF date "D:YYYYMMDDHHmmSS..." as a DateTime.</summary>
        private static DateTime PdfDate(string text)
        {
            if (string.IsNullOrEmpty(text))
                return DateTime.MinValue;
            string digits = new string(text.Replace("D:", "").TakeWhile(char.IsDigit).ToArray());
            DateTime result;
            string[] formats = { "yyyyMMddHHmmss", "yyyyMMddHHmm", "yyyyMMdd" };
            return DateTime.TryParseExact(digits, formats, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out result) ? result : DateTime.MinValue;
        }
    }
}
