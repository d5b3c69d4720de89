// Stand-in for Microsoft.Office.Interop.Word.Documents: the open documents by 1-based index or name; Open opens a
// file (read-only when told) and makes it the active one, raising the open and activation events;
// Add makes a new, never saved document ("Document1", ...) on a template.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Word
{
    public class Documents : IEnumerable
    {
        private readonly List<Document> items = new List<Document>();
        private readonly Application application;

        internal Documents(Application application) { this.application = application; }

        public int Count => items.Count;

        public Document this[object Index]
        {
            get
            {
                if (Index is string name)
                    return items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) || x.FullName == name);
                return items[Convert.ToInt32(Index) - 1];
            }
        }

        internal Document Active { get; private set; }

        private int added;

        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null, object AddToRecentFiles = null,
            object PasswordDocument = null, object PasswordTemplate = null, object Revert = null, object WritePasswordDocument = null,
            object WritePasswordTemplate = null, object Format = null)
        {
            string path = HostPath.Full(Convert.ToString(FileName));
            if (!File.Exists(path)) throw new FileNotFoundException("Cannot find " + path, path);
            Document doc = this[path];
            if (doc == null)
            {
                doc = new Document(application, path, ReadOnly is bool ro && ro);
                items.Add(doc);
                // As in Word, the document is the active one while DocumentOpen is handled; its
                // window's activation is raised after.
                Document previous = Active;
                Active = doc;
                HostEvents.Raise(application.DocumentOpenHandlers, doc);
                Active = previous;
            }
            Activate(doc);
            return doc;
        }

        /// <summary>A new document on the template (Word's Normal template when none is given).</summary>
        public Document Add(object Template = null, object NewTemplate = null, object DocumentType = null, object Visible = null)
        {
            added++;
            var doc = new Document(application, "Document" + added, false, new byte[0]);
            if (Template is string t && t != "") doc.AttachedTemplate = new Template(t);
            items.Add(doc);
            Activate(doc);
            return doc;
        }

        internal void Activate(Document doc)
        {
            if (Active != null && Active != doc)
                HostEvents.Raise(application.WindowDeactivateHandlers, Active, Active.Window);
            Active = doc;
            HostEvents.Raise(application.WindowActivateHandlers, doc, doc.Window);
        }

        internal bool Close(Document doc)
        {
            object[] args = { doc, false };
            HostEvents.Raise(application.DocumentBeforeCloseHandlers, args);
            if ((bool)args[1]) return false;
            HostEvents.Raise(application.WindowDeactivateHandlers, doc, doc.Window);
            items.Remove(doc);
            doc.Window.Closed = true;
            Active = null;
            if (items.Count > 0) Activate(items[items.Count - 1]);
            return true;
        }

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
