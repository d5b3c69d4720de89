// Stand-in for the DevExpress WinForms suite (not served by any registry): WaitDialogForm.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>A small "please wait" window: shown (without blocking) as soon as it is made, closed with Close.</summary>
    public class WaitDialogForm : Form
    {
        readonly Label label = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter };
        string caption = "", title = "";

        public WaitDialogForm() : this("", "Loading Data. Please Wait.") { }
        public WaitDialogForm(string caption) : this(caption, "") { }
        public WaitDialogForm(string caption, string title) : this(caption, title, new Size(260, 50), null) { }
        public WaitDialogForm(string caption, Size size) : this(caption, "", size, null) { }
        public WaitDialogForm(string caption, string title, Size size) : this(caption, title, size, null) { }
        public WaitDialogForm(string caption, string title, Size size, Form parent)
        {
            this.caption = caption ?? ""; this.title = title ?? "";
            // This stub is a plain bordered window with a centered label; the suite's wait dialog
            // draws its own skinned panel with a loading animation.
            FormBorderStyle = FormBorderStyle.FixedSingle;
            ControlBox = false;
            ShowInTaskbar = false;
            TopMost = true;
            StartPosition = parent != null ? FormStartPosition.CenterParent : FormStartPosition.CenterScreen;
            ClientSize = size;
            Controls.Add(label);
            UpdateText();
            if (parent != null && !parent.IsDisposed && parent.IsHandleCreated)
            {
                StartPosition = FormStartPosition.Manual;
                Location = new Point(parent.Left + (parent.Width - Width) / 2, parent.Top + (parent.Height - Height) / 2);
                Show(parent);
            }
            else Show();
            Refresh();
        }

        public string Caption { get => caption; set { caption = value ?? ""; UpdateText(); } }
        public new string Text { get => title; set { title = value ?? ""; UpdateText(); } }

        void UpdateText()
        {
            base.Text = title;
            label.Text = caption.Length > 0 && title.Length > 0 ? caption + Environment.NewLine + title : caption + title;
            if (Visible) label.Refresh();
        }
    }
}
