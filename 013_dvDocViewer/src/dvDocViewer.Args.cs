using System.IO;

namespace dvDocViewer
{
    public partial class dvDocViewer
    {
        public delegate void AuditEventChangedEventHandler(AuditEventArg e);
        public delegate void AttachAsEmailEventChangedEventHandler(EmailAsAttachArg e);
        public delegate void SaveToDvEventChangedEventHandler(SaveToDVArg e);
        public delegate void ControlClosedEventHandler();

        /// <summary>
        /// What the user did with the shown document that the client records in its audit trail.
        /// </summary>
        public enum AuditEvent
        {
            ExportAs = 1,
            PrintEvent = 2
        }

        /// <summary>
        /// FileId is the shown document's id; ExportLocation is the file written by Export As.
        /// </summary>
        public class AuditEventArg
        {
            public AuditEvent AuditType { get; set; }
            public string FileId { get; set; }
            public string ExportLocation { get; set; }
        }

        /// <summary>
        /// The shown document's content and name, for the client to attach to a new mail.
        /// </summary>
        public class EmailAsAttachArg
        {
            public string FileName { get; set; }
            public Stream FileContent { get; set; }
        }

        /// <summary>
        /// A document to import into the vault: FilePath when it was shown from a local file,
        /// otherwise its content and name.
        /// </summary>
        public class SaveToDVArg
        {
            public string FilePath { get; set; }
            public Stream FileContent { get; set; }
            public string FileName { get; set; }
        }
    }
}
