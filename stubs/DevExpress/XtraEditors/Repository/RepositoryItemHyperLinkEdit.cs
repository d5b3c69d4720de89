// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemHyperLinkEdit.
using System;
using System.Drawing;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit
    {
        public event OpenLinkEventHandler OpenLink;

        public override string EditorTypeName => "HyperLinkEdit";
        public string Caption { get; set; } = "";
        public string LinkPrefix { get; set; } = "";
        public bool SingleClick { get; set; }
        /// <summary>Key combination that opens the link from the keyboard (Ctrl+Enter always does).</summary>
        public DevExpress.Utils.KeyShortcut StartKey { get; set; } = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Enter);
        public Color LinkColor { get; set; } = Color.Empty;
        public Image Image { get; set; }
        public DevExpress.Utils.HorzAlignment ImageAlignment { get; set; }

        protected internal override EditorButton CreateDefaultButton() => null;

        internal bool RaiseOpenLink(object sender, OpenLinkEventArgs e)
        {
            if (!EventsLocked) { OpenLink?.Invoke(sender ?? OwnerEdit, e); (Source as RepositoryItemHyperLinkEdit)?.OpenLink?.Invoke(sender ?? OwnerEdit, e); }
            return e.Handled;
        }
    }
}
