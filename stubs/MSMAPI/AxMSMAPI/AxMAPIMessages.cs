// Stand-in for the MAPI messages ActiveX's WinForms wrapper AxMSMAPI.AxMAPIMessages: a message composed in a
// signed-on session (subject, text, attachments by index) and sent. With no mail program on this machine,
// sending writes the message (System.Net.Mail) as an .eml file into the outbox folder the settings name:
// HKCU\Software\Melranex\DVSB\Mail, value "PickupFolder" (default: the MailOutbox folder under the user's
// documents), from "FromAddress" (default the user's name at localhost) to "ToAddress" (default the sender).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Mail;
using System.Windows.Forms;
using Microsoft.Win32;

namespace AxMSMAPI
{
    public class AxMAPIMessages : Control
    {
        private readonly SortedDictionary<int, string> attachments = new SortedDictionary<int, string>();
        private bool composing;

        /// <summary>The ActiveX's saved state from the form's resources (nothing in it is needed here).</summary>
        public AxHost.State OcxState { get; set; }

        public int SessionID { get; set; }
        public string MsgSubject { get; set; }
        public string MsgNoteText { get; set; }
        public int AttachmentIndex { get; set; }
        public int AttachmentPosition { get; set; }

        /// <summary>The file of the attachment at AttachmentIndex.</summary>
        public string AttachmentPathName
        {
            get
            {
                string path;
                return attachments.TryGetValue(AttachmentIndex, out path) ? path : "";
            }
            set { attachments[AttachmentIndex] = value; }
        }

        /// <summary>Starts a new, empty message in the session.</summary>
        public void Compose()
        {
            if (SessionID == 0)
                throw new InvalidOperationException("No mail session is signed on.");
            MsgSubject = "";
            MsgNoteText = "";
            attachments.Clear();
            composing = true;
        }

        /// <summary>Sends the composed message (into the outbox folder; there is no mail program to show it in).</summary>
        public void Send(bool showDialog)
        {
            if (!composing)
                throw new InvalidOperationException("No message is composed.");
            string folder = Setting("PickupFolder") ?? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "MailOutbox");
            Directory.CreateDirectory(folder);
            string from = Setting("FromAddress") ?? Environment.UserName + "@localhost";
            using (var message = new MailMessage(from, Setting("ToAddress") ?? from, MsgSubject ?? "", MsgNoteText ?? ""))
            {
                foreach (string path in attachments.Values)
                    if (!string.IsNullOrEmpty(path))
                        message.Attachments.Add(new Attachment(path));
                using (var client = new SmtpClient { DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, PickupDirectoryLocation = folder })
                    client.Send(message);
            }
            composing = false;
        }

        private static string Setting(string name)
        {
            try
            {
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(@"Software\Melranex\DVSB\Mail"))
                {
                    string value = key == null ? null : key.GetValue(name) as string;
                    return string.IsNullOrEmpty(value) ? null : value;
                }
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
