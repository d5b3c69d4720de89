// Stand-in for the DevExpress WinForms suite (not served by any registry): HyperLinkEdit.
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A text editor showing its value as a link. Clicking the link (a single click when Properties.SingleClick or
    /// when the text cannot be edited, else Ctrl+click or a double click) raises OpenLink; unless a handler sets Handled,
    /// the link (LinkPrefix + value) is opened with the shell.</summary>
    public class HyperLinkEdit : ButtonEdit
    {
        public HyperLinkEdit()
        {
            var tb = (TextBox)InnerControl;
            tb.Cursor = Cursors.Hand;
            tb.MouseUp += (s, e) =>
            {
                if (e.Button != MouseButtons.Left) return;
                bool editable = !Properties.ReadOnly && Properties.TextEditStyle == TextEditStyles.Standard;
                if (Properties.SingleClick || !editable || (ModifierKeys & Keys.Control) != 0) ShowBrowser();
            };
            tb.DoubleClick += (s, e) => ShowBrowser();
            tb.KeyDown += (s, e) => { if ((Properties.StartKey != null && e.KeyData == Properties.StartKey.Key) || (e.KeyCode == Keys.Enter && e.Control)) ShowBrowser(); };
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemHyperLinkEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemHyperLinkEdit Properties => (RepositoryItemHyperLinkEdit)base.Properties;
        public override string EditorTypeName => "HyperLinkEdit";

        public event OpenLinkEventHandler OpenLink { add => Properties.OpenLink += value; remove => Properties.OpenLink -= value; }

        /// <summary>Opens the link: raises OpenLink, then, unless handled, starts it with the shell.</summary>
        public void ShowBrowser()
        {
            var e = new OpenLinkEventArgs(Properties.LinkPrefix + Convert.ToString(EditValue));
            if (Properties.RaiseOpenLink(this, e)) return;
            var link = Convert.ToString(e.EditValue);
            if (string.IsNullOrWhiteSpace(link)) return;
            try { Process.Start(new ProcessStartInfo(link) { UseShellExecute = true }); }
            catch (Exception ex) when (ex is Win32Exception || ex is InvalidOperationException || ex is System.IO.FileNotFoundException) { }
        }

        protected override void ApplyAppearance()
        {
            base.ApplyAppearance();
            if (InnerControl == null) return;
            var f = InnerControl.Font;
            if (!f.Underline) InnerControl.Font = new Font(f, f.Style | FontStyle.Underline);
            if (!Properties.Appearance.Options.UseForeColor) InnerControl.ForeColor = Properties.LinkColor.IsEmpty ? Color.Blue : Properties.LinkColor;
        }
    }
}
