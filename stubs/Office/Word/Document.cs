// Stand-in for Microsoft.Office.Interop.Word.Document: a document that is a real file on disk. SaveAs writes the
// file's content to the new path (creating its folder as Office does not; callers make it) and the
// document then stands there; Close asks the application's handlers first.
using System;
using System.IO;

namespace Microsoft.Office.Interop.Word
{
    public class Document
    {
        private readonly Application application;

        internal Document(Application application, string fullName)
        {
            this.application = application;
            FullName = fullName;
            Window = new Window(this);
            Window.Caption = Name;
        }

        /// <summary>The full path of the file, or just the name of one never saved.</summary>
        public string FullName { get; private set; }
        public string Name => System.IO.Path.GetFileName(FullName);
        /// <summary>The folder of the file; "" for one never saved.</summary>
        public string Path => System.IO.Path.GetDirectoryName(FullName) ?? "";
        /// <summary>False while there are changes not written to the file.</summary>
        public bool Saved { get; set; } = true;
        public Window Window { get; }
        public Application Application => application;

        /// <summary>What kind of document it is (0: a normal document).</summary>
        public int Kind { get; set; }

        /// <summary>Writes the document to FileName, which it then is.</summary>
        public void SaveAs(object FileName = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null, object AccessMode = null, object ConflictResolution = null,
            object AddToRecentFiles = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null)
        {
            string target = System.IO.Path.GetFullPath(Convert.ToString(FileName));
            if (File.Exists(target) && !application.DisplayAlerts && !string.Equals(target, FullName, StringComparison.Ordinal))
                File.Delete(target);
            if (File.Exists(target) && !string.Equals(target, FullName, StringComparison.Ordinal))
                throw new IOException("A file named '" + target + "' already exists in this location.");
            if (Path != "") File.Copy(FullName, target, true);
            else File.WriteAllBytes(target, new byte[0]);
            FullName = target;
            Window.Caption = Name;
            Saved = true;
        }

        public void SaveAs2(object FileName = null, object FileFormat = null) => SaveAs(FileName, FileFormat);

        public void Save()
        {
            if (Path == "") throw new IOException("The document has never been saved.");
            Saved = true;
        }

        /// <summary>Closes the document, saving it first when SaveChanges is true; a handler may cancel.</summary>
        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            if (!application.Documents.Close(this)) return;
            if (SaveChanges is bool save && save && !Saved && Path != "") Saved = true;
        }
    }
}
