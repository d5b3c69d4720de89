// Stand-in for Microsoft.Office.Interop.Word.Document: a document that is a real file on disk (its
// content is that file's bytes; a new document's content is kept until it is saved). SaveAs writes
// the content to the new path (creating no folder, as Word does not; callers make it) and the
// document then stands there; Close asks the application's handlers first and saves when told to.
using System;
using System.IO;

namespace Microsoft.Office.Interop.Word
{
    public class Document
    {
        private readonly Application application;
        private byte[] content;

        internal Document(Application application, string fullName, bool readOnly = false, byte[] newContent = null)
        {
            this.application = application;
            FullName = fullName;
            ReadOnly = readOnly;
            content = newContent;
            Window = new Window(this);
            Window.Caption = Name;
            BuiltInDocumentProperties = new Microsoft.Office.Core.DocumentProperties(this);
        }

        /// <summary>The full path of the file, or just the name of one never saved.</summary>
        public string FullName { get; private set; }
        public string Name => Microsoft.Office.Core.HostPath.Name(FullName);
        /// <summary>The folder of the file; "" for one never saved.</summary>
        public string Path => Microsoft.Office.Core.HostPath.Folder(FullName);
        /// <summary>False while there are changes not written to the file.</summary>
        public bool Saved { get; set; } = true;
        /// <summary>True when the document was opened read-only.</summary>
        public bool ReadOnly { get; }
        public Window Window { get; }
        /// <summary>The window the document is shown in (one per document here).</summary>
        public Window ActiveWindow => Window;
        public Application Application => application;

        /// <summary>Makes the document the active one (its window activation is raised only when it was not).</summary>
        public void Activate() { if (application.Documents.Active != this) application.Documents.Activate(this); }

        /// <summary>The document's built-in properties (their Parent is the document), as an Object as in Word.</summary>
        public object BuiltInDocumentProperties { get; }
        /// <summary>The template the document is based on, as an Object as in Word.</summary>
        public object AttachedTemplate { get; internal set; } = new Template(Template.NormalName);

        /// <summary>What kind of document it is (0: a normal document).</summary>
        public int Kind { get; set; }

        /// <summary>The document's content: the file's bytes, or what it holds that is not saved yet.</summary>
        internal byte[] Content => content ?? (Path != "" && File.Exists(FullName) ? File.ReadAllBytes(FullName) : new byte[0]);

        /// <summary>Changes the document's content (not written until it is saved).</summary>
        internal void SetContent(byte[] bytes)
        {
            content = bytes;
            Saved = false;
        }

        /// <summary>Writes the document to FileName, which it then is; without one, saves it where it is.</summary>
        public void SaveAs(object FileName = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null, object AccessMode = null, object ConflictResolution = null,
            object AddToRecentFiles = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null)
        {
            if (FileName == null || FileName is System.Reflection.Missing)
            {
                Save();
                return;
            }
            string target = Microsoft.Office.Core.HostPath.Full(Convert.ToString(FileName));
            if (File.Exists(target) && !application.DisplayAlerts && !string.Equals(target, FullName, StringComparison.Ordinal))
                File.Delete(target);
            if (File.Exists(target) && !string.Equals(target, FullName, StringComparison.Ordinal))
                throw new IOException("A file named '" + target + "' already exists in this location.");
            File.WriteAllBytes(target, Content);
            content = null;
            FullName = target;
            Window.Caption = Name;
            Saved = true;
        }

        public void SaveAs2(object FileName = null, object FileFormat = null) => SaveAs(FileName, FileFormat);

        public void Save()
        {
            if (Path == "") throw new IOException("The document has never been saved.");
            if (content != null) File.WriteAllBytes(FullName, content);
            content = null;
            Saved = true;
        }

        /// <summary>The document's text from Start to End (the whole document when End is not given).</summary>
        public Range Range(object Start = null, object End = null) => new Range(this);

        /// <summary>Clears the list of actions that can be undone (the stand-in keeps none).</summary>
        public void UndoClear() { }

        /// <summary>
        /// Closes the document; a handler may cancel. SaveChanges True or wdSaveChanges saves it first
        /// (a document never saved stays unsaved), anything else drops the changes.
        /// </summary>
        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            if (!application.Documents.Close(this)) return;
            bool save = SaveChanges is bool b ? b : SaveChanges is WdSaveOptions o ? o == WdSaveOptions.wdSaveChanges
                : SaveChanges is int i && i == (int)WdSaveOptions.wdSaveChanges;
            if (save && !Saved && Path != "") Save();
        }
    }
}
