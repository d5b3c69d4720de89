// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.RichEditControl.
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
using DevExpress.XtraRichEdit.Native;

namespace DevExpress.XtraRichEdit
{
    /// <summary>A rich text editor: a WinForms RichTextBox holding the document (RTF); HTML given to it is
    /// shown as its text.</summary>
    public class RichEditControl : RichTextBox
    {
        private string html = "";

        public RichEditViewType ActiveViewType { get; set; } = RichEditViewType.PrintLayout;
        public DocumentLayoutUnit LayoutUnit { get; set; } = DocumentLayoutUnit.Document;

        /// <summary>The bar manager whose menus the control uses.</summary>
        public object MenuManager { get; set; }

        public RichEditControlOptions Options { get; } = new RichEditControlOptions();

        /// <summary>The document as HTML: the HTML last given while its text is unchanged, otherwise the text.</summary>
        public string HtmlText
        {
            get
            {
                if (Text == DocumentText.HtmlToText(html)) return html;
                return "<html><body>" + System.Net.WebUtility.HtmlEncode(Text).Replace("\n", "<br>") + "</body></html>";
            }
            set
            {
                html = value ?? "";
                Text = DocumentText.HtmlToText(html);
            }
        }
    }
}
