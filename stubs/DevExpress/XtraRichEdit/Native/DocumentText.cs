// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.Native.DocumentText.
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
using System.IO.Compression;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace DevExpress.XtraRichEdit.Native
{
    /// <summary>Reads the text of a document in the formats a served reader exists for: RTF (through a WinForms
    /// RichTextBox), plain text, HTML, Word .docx/.docm (Open XML SDK) and OpenDocument text.</summary>
    internal static class DocumentText
    {
        public static DocumentFormat FromExtension(string path)
        {
            switch (Path.GetExtension(path).ToLowerInvariant())
            {
                case ".rtf": return DocumentFormat.Rtf;
                case ".htm": case ".html": return DocumentFormat.Html;
                case ".docx": case ".docm": case ".dotx": return DocumentFormat.OpenXml;
                case ".odt": return DocumentFormat.OpenDocument;
                case ".mht": case ".mhtml": return DocumentFormat.Mht;
                case ".epub": return DocumentFormat.ePub;
                case ".doc": return DocumentFormat.Doc;
                case ".xml": return DocumentFormat.WordML;
                default: return DocumentFormat.PlainText;
            }
        }

        /// <summary>
        /// Gives only the document's plain text and drops all formatting, unlike the DevExpress
        /// RichEditControl, which loads the formatted document.
        /// </summary>
        public static string Read(Stream stream, DocumentFormat format)
        {
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            ms.Position = 0;
            switch (format)
            {
                case DocumentFormat.PlainText:
                    return new StreamReader(ms, Encoding.UTF8, true).ReadToEnd();
                case DocumentFormat.Rtf:
                    using (var box = new RichTextBox())
                    {
                        box.Rtf = new StreamReader(ms, Encoding.Default, true).ReadToEnd();
                        return box.Text;
                    }
                case DocumentFormat.Html:
                    return HtmlToText(new StreamReader(ms, Encoding.UTF8, true).ReadToEnd());
                case DocumentFormat.OpenXml:
                    using (var doc = global::DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(ms, false))
                    {
                        var body = doc.MainDocumentPart?.Document?.Body;
                        if (body == null) return "";
                        return string.Join("\n", body.Descendants<global::DocumentFormat.OpenXml.Wordprocessing.Paragraph>().Select(p => p.InnerText));
                    }
                case DocumentFormat.OpenDocument:
                    using (var zip = new ZipArchive(ms, ZipArchiveMode.Read))
                    {
                        ZipArchiveEntry content = zip.GetEntry("content.xml");
                        if (content == null) throw new InvalidDataException("Not an OpenDocument text file.");
                        XNamespace text = "urn:oasis:names:tc:opendocument:xmlns:text:1.0";
                        XDocument x = XDocument.Load(content.Open());
                        return string.Join("\n", x.Descendants().Where(e => e.Name == text + "p" || e.Name == text + "h").Select(e => e.Value));
                    }
            }
            // Mht, ePub, Doc and WordML end here with NotSupportedException, although
            // FromExtension still maps those extensions; the DevExpress RichEditControl loads
            // these formats.
            throw new NotSupportedException("Reading " + format + " documents is not supported.");
        }

        public static string HtmlToText(string html)
        {
            string s = Regex.Replace(html ?? "", @"<(script|style)[^>]*>.*?</\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            s = Regex.Replace(s, @"\s*\n\s*", " ");
            s = Regex.Replace(s, @"<br\s*/?>|</p>|</div>|</tr>|</h[1-6]>|</li>", "\n", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, @"</td>|</th>", "\t", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, "<[^>]*>", "");
            return System.Net.WebUtility.HtmlDecode(s).Trim();
        }
    }
}
