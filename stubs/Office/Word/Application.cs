// Stand-in for Microsoft.Office.Interop.Word.Application: Microsoft Word holding its open documents (real files),
// the active one, its command bars and the events the add-ins handle.
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Word
{
    public class Application : _Application
    {
        public Application(string version = "16.0")
        {
            Version = version;
            Documents = new Documents(this);
        }

        public string Name => "Microsoft Word";
        public string Version { get; }
        public bool Visible { get; set; } = true;
        public bool DisplayAlerts { get; set; } = true;
        public CommandBars CommandBars { get; } = new CommandBars();
        public Documents Documents { get; }
        public Document ActiveDocument => Documents.Active;
        /// <summary>Each document has its own window on the task bar (the add-ins' task panes need it).</summary>
        public bool ShowWindowsInTaskbar { get; set; } = true;
        /// <summary>The format new documents are saved in ("": Word's own, .docx).</summary>
        public string DefaultSaveFormat { get; set; } = "";

        internal ApplicationEvents4_DocumentOpenEventHandler DocumentOpenHandlers;
        public event ApplicationEvents4_DocumentOpenEventHandler DocumentOpen { add { DocumentOpenHandlers += value; } remove { DocumentOpenHandlers -= value; } }
        internal ApplicationEvents4_DocumentBeforeCloseEventHandler DocumentBeforeCloseHandlers;
        public event ApplicationEvents4_DocumentBeforeCloseEventHandler DocumentBeforeClose { add { DocumentBeforeCloseHandlers += value; } remove { DocumentBeforeCloseHandlers -= value; } }
        internal ApplicationEvents4_WindowActivateEventHandler WindowActivateHandlers;
        public event ApplicationEvents4_WindowActivateEventHandler WindowActivate { add { WindowActivateHandlers += value; } remove { WindowActivateHandlers -= value; } }
        internal ApplicationEvents4_WindowDeactivateEventHandler WindowDeactivateHandlers;
        public event ApplicationEvents4_WindowDeactivateEventHandler WindowDeactivate { add { WindowDeactivateHandlers += value; } remove { WindowDeactivateHandlers -= value; } }
        internal ApplicationEvents4_QuitEventHandler QuitHandlers;
        public event ApplicationEvents4_QuitEventHandler Quit { add { QuitHandlers += value; } remove { QuitHandlers -= value; } }

        /// <summary>Quits: every document is closed, then Quit is raised.</summary>
        void _Application.Quit(object SaveChanges)
        {
            foreach (Document doc in Documents) doc.Close(SaveChanges);
            HostEvents.Raise(QuitHandlers);
        }
    }
}
