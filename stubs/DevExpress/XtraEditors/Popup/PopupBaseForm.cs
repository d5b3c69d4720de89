// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupBaseForm.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors.Popup
{
    /// <summary>The drop-down window of a popup editor: a real ToolStripDropDown hosting a control under the editor.</summary>
    public class PopupBaseForm : ToolStripDropDown
    {
        readonly ToolStripControlHost host;
        readonly Control content;
        Control previousParent;

        internal PopupBaseForm(Control content)
        {
            this.content = content;
            previousParent = content.Parent;
            AutoSize = false;
            Padding = Padding.Empty;
            host = new ToolStripControlHost(content) { AutoSize = false, Margin = Padding.Empty, Padding = Padding.Empty };
            Items.Add(host);
        }

        internal event EventHandler PopupClosed;

        internal void ShowUnder(Control editor, Size size)
        {
            content.Visible = true;
            host.Size = size;
            Size = new Size(size.Width + 2, size.Height + 2);
            Show(editor, new Point(0, editor.Height));
        }

        protected override void OnClosed(ToolStripDropDownClosedEventArgs e)
        {
            base.OnClosed(e);
            // Mono keeps a closed drop-down as the one that takes the next click (disposed or not); an item click lets it go.
            OnItemClicked(new ToolStripItemClickedEventArgs(host));
            PopupClosed?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Gives the hosted control back to where it was (a popup container control stays out of sight there).</summary>
        internal void Release()
        {
            Items.Remove(host);
            host.Control.Visible = false;
            if (previousParent != null && !previousParent.IsDisposed) previousParent.Controls.Add(content);
        }
    }
}
