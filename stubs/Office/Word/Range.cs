// Stand-in for Microsoft.Office.Interop.Word.Range: a stretch of a document. The stand-in keeps a
// document as the bytes of its file, so a range is the whole document: inserting a file puts that
// file's content in its place.
using System;
using System.IO;

namespace Microsoft.Office.Interop.Word
{
    public class Range
    {
        internal Range(Document document) { Document = document; }

        public Document Document { get; }

        public void InsertFile(string FileName, object Range = null, object ConfirmConversions = null, object Link = null, object Attachment = null)
        {
            string path = Path.GetFullPath(FileName);
            if (!File.Exists(path)) throw new FileNotFoundException("Cannot find " + path, path);
            Document.SetContent(File.ReadAllBytes(path));
        }
    }
}
