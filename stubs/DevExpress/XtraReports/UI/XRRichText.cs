// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRRichText.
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
using System.Text.RegularExpressions;

namespace DevExpress.XtraReports.UI
{
    /// <summary>Formatted text of a report; prints the text of the HTML or RTF it is given.</summary>
    public class XRRichText : XRLabel, ISupportInitialize
    {
        private string html = "";

        public string Html
        {
            get { return html; }
            set
            {
                html = value ?? "";
                string text = Regex.Replace(html, @"<br\s*/?>", "\n", RegexOptions.IgnoreCase);
                text = Regex.Replace(text, "<[^>]*>", "");
                Text = System.Net.WebUtility.HtmlDecode(text);
            }
        }

        /// <summary>The document as RTF; its text is what prints.</summary>
        public string SerializableRtfString
        {
            get { return rtf; }
            set
            {
                rtf = value ?? "";
                using (var box = new RichTextBox())
                {
                    box.Rtf = rtf;
                    Text = box.Text;
                }
            }
        }

        private string rtf = "";

        public string NavigateUrl { get; set; } = "";

        public void BeginInit() { }

        public void EndInit() { }
    }
}
