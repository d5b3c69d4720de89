// Part of the Outlook stand-in (no such type in Outlook's object model): what every item kind
// shares. An item is a .msg file in its folder's directory (a new one is in memory only); its
// properties are read from the file (MsgReader), EntryID is the file's full path, SaveAs copies the
// file and Display opens it in an inspector; a new item shown is kept as a draft .eml file (MIME, the
// attachments base64) in its folder's directory (Drafts), written again as it changes while shown.
using System;
using System.IO;
using System.Text;
using MsgReader.Outlook;

namespace Microsoft.Office.Interop.Outlook
{
    public abstract class OutlookItem
    {
        /// <summary>A new item, with no file yet.</summary>
        protected OutlookItem(MAPIFolder parent)
        {
            Parent = parent;
            Attachments = new Attachments { Changed = WriteDraft };
            Subject = Body = To = CC = "";
        }

        protected OutlookItem(string path, MAPIFolder parent)
        {
            FilePath = path;
            Parent = parent;
            Attachments = new Attachments();
            using (var msg = new Storage.Message(path))
            {
                Subject = msg.Subject ?? "";
                Body = msg.BodyText ?? "";
                HTMLBody = msg.BodyHtml ?? "";
                if (msg.Sender != null)
                {
                    SenderName = msg.Sender.DisplayName ?? msg.Sender.Email ?? "";
                    SenderEmailAddress = msg.Sender.Email ?? "";
                }
                To = Recipients(msg, RecipientType.To);
                CC = Recipients(msg, RecipientType.Cc);
                if (msg.Importance.HasValue)
                    Importance = (OlImportance)(int)msg.Importance.Value;
                ReceivedTime = (msg.ReceivedOn ?? msg.SentOn ?? File.GetLastWriteTime(path)).DateTime;
                int i = 1;
                foreach (object a in msg.Attachments)
                    if (a is Storage.Attachment att)
                        Attachments.Add(new Attachment(att.FileName, att.Data, i++));
            }
        }

        private static string Recipients(Storage.Message msg, RecipientType type)
        {
            var names = new System.Collections.Generic.List<string>();
            foreach (Storage.Recipient r in msg.Recipients)
                if (r.Type == type) names.Add(string.IsNullOrEmpty(r.DisplayName) ? r.Email : r.DisplayName);
            return string.Join("; ", names);
        }

        /// <summary>Opens a .msg file as the item kind its message class names.</summary>
        public static OutlookItem Open(string path, MAPIFolder parent = null)
        {
            string kind;
            using (var msg = new Storage.Message(path)) kind = msg.Type.ToString();
            if (kind.StartsWith("Task")) return new TaskItem(path, parent);
            if (kind.StartsWith("Contact")) return new ContactItem(path, parent);
            if (kind.StartsWith("Appointment")) return new AppointmentItem(path, parent);
            if (kind.StartsWith("StickyNote")) return new NoteItem(path, parent);
            if (kind.StartsWith("Journal")) return new JournalItem(path, parent);
            return new MailItem(path, parent);
        }

        internal string FilePath { get; set; }

        public string EntryID => FilePath;
        public MAPIFolder Parent { get; internal set; }
        private string subject, body, htmlBody = "", to, cc;
        public string Subject { get { return subject; } set { subject = value; WriteDraft(); } }
        public string Body { get { return body; } set { body = value; WriteDraft(); } }
        public string HTMLBody { get { return htmlBody; } set { htmlBody = value; WriteDraft(); } }
        public string To { get { return to; } set { to = value; WriteDraft(); } }
        public string CC { get { return cc; } set { cc = value; WriteDraft(); } }
        public string SenderName { get; set; } = "";
        public string SenderEmailAddress { get; set; } = "";
        public OlImportance Importance { get; set; } = OlImportance.olImportanceNormal;
        public DateTime ReceivedTime { get; set; }
        public Attachments Attachments { get; }
        public bool Saved { get; set; } = true;

        /// <summary>Keeps the item in its folder (the file is already there).</summary>
        public void Save()
        {
            if (!File.Exists(FilePath)) throw new IOException("The item is no longer in its folder.");
            Saved = true;
        }

        /// <summary>Writes the item as a .msg file (the only format kept here).</summary>
        public void SaveAs(string Path, object Type = null)
        {
            if (!string.Equals(System.IO.Path.GetFullPath(Path), System.IO.Path.GetFullPath(FilePath), StringComparison.Ordinal))
                File.Copy(FilePath, Path, true);
        }

        /// <summary>Opens the item in a new inspector window of its application.</summary>
        public void Display(object Modal = null)
        {
            Application app = Parent?.Application ?? Application.Current;
            app.Inspectors.Open(this);
            if (FilePath == null && draftFile == null)
            {
                draftFile = (Parent ?? app.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts)).NewFileName(DateTime.Now.ToString("yyyyMMdd-HHmmss") + ".eml");
                WriteDraft();
            }
        }

        /// <summary>The draft file of a new item shown (Display), else null.</summary>
        private string draftFile;

        /// <summary>Writes a shown new item as its draft: headers, the body, the attachments (base64).</summary>
        private void WriteDraft()
        {
            if (draftFile == null) return;
            string boundary = "=_" + Guid.NewGuid().ToString("N");
            var sb = new StringBuilder("X-Unsent: 1\r\nTo: " + Header(To) + "\r\n");
            if (!string.IsNullOrEmpty(CC)) sb.Append("Cc: " + Header(CC) + "\r\n");
            sb.Append("Subject: " + Header(Subject) + "\r\nMIME-Version: 1.0\r\nContent-Type: multipart/mixed; boundary=\"" + boundary + "\"\r\n");
            sb.Append("\r\n--" + boundary + "\r\nContent-Type: " + (HTMLBody != "" ? "text/html" : "text/plain") + "; charset=utf-8\r\nContent-Transfer-Encoding: base64\r\n\r\n");
            sb.Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(HTMLBody != "" ? HTMLBody : Body ?? ""), Base64FormattingOptions.InsertLineBreaks) + "\r\n");
            foreach (Attachment a in Attachments)
            {
                sb.Append("--" + boundary + "\r\nContent-Type: application/octet-stream; name=\"" + Header(a.FileName) + "\"\r\nContent-Disposition: attachment; filename=\"" + Header(a.FileName) + "\"\r\nContent-Transfer-Encoding: base64\r\n\r\n");
                sb.Append(Convert.ToBase64String(a.Data, Base64FormattingOptions.InsertLineBreaks) + "\r\n");
            }
            File.WriteAllText(draftFile, sb.Append("--" + boundary + "--\r\n").ToString(), Encoding.ASCII);
        }

        /// <summary>A header's text, encoded (RFC 2047) where it is not plain ASCII.</summary>
        private static string Header(string text)
        {
            text = text ?? "";
            foreach (char c in text)
                if (c > 126 || c < 32) return "=?utf-8?B?" + Convert.ToBase64String(Encoding.UTF8.GetBytes(text)) + "?=";
            return text;
        }
    }
}
