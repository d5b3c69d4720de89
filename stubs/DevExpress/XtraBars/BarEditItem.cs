// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarEditItem, an editor inside a bar: each link shows
// a real editor made from the item's repository item (a text box when it has none), hosted in the toolbar or menu.
// EditValue and the editors' values follow each other; ShowingEditor can stop the user from editing.
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public class BarEditItem : BarItem
    {
        private object editValue;
        private RepositoryItem edit;
        private bool canOpenEdit = true;
        private bool pushing;

        public event ItemCancelEventHandler ShowingEditor;
        // The item's value changed (the user's editor or code).
        public event System.EventHandler EditValueChanged;

        public RepositoryItem Edit
        {
            get { return edit; }
            set
            {
                edit = value;
                foreach (BarItemLink link in Links) if (link.Links != null) link.Links.OnChanged();
            }
        }

        public object EditValue
        {
            get { return editValue; }
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                UpdateUI();
                EditValueChanged?.Invoke(this, System.EventArgs.Empty);
            }
        }

        // False keeps the editors read-only.
        public bool CanOpenEdit
        {
            get { return canOpenEdit; }
            set { canOpenEdit = value; UpdateUI(); }
        }

        public EditorShowMode EditorShowMode { get; set; }

        public void Refresh()
        {
            UpdateUI();
        }

        // The editor of this item that has the focus, or null.
        internal BaseEdit FocusedEditor()
        {
            return Links.SelectMany(l => l.Shown).OfType<ToolStripControlHost>().Select(h => h.Control as BaseEdit)
                .FirstOrDefault(e => e != null && e.ContainsFocus);
        }

        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            BaseEdit editor = edit != null ? edit.CreateEditor() : new TextEdit();
            ToolStripControlHost entry = new ToolStripControlHost(editor) { AutoSize = false };
            editor.EditValueChanged += delegate
            {
                if (!pushing) EditValue = editor.EditValue;
            };
            editor.Enter += delegate
            {
                ItemCancelEventArgs e = new ItemCancelEventArgs(this, link);
                ShowingEditor?.Invoke(this, e);
                editor.ReadOnly = e.Cancel || !canOpenEdit;
            };
            return entry;
        }

        internal override void ApplyEntry(BarEntry entry)
        {
            ToolStripControlHost host = entry.Item as ToolStripControlHost;
            BaseEdit editor = host == null ? null : host.Control as BaseEdit;
            if (editor == null)
            {
                base.ApplyEntry(entry);
                return;
            }
            bool shown = IsShown && entry.Link.Visible;
            host.Available = shown;
            if (entry.Separator != null) entry.Separator.Available = shown;
            host.Enabled = Enabled;
            host.Name = Name;
            host.ToolTipText = Hint;
            host.Alignment = Alignment == BarItemLinkAlignment.Right ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
            host.Width = entry.Link.Width > 0 ? entry.Link.Width : 100;
            editor.ReadOnly = !canOpenEdit;
            pushing = true;
            try
            {
                if (!Equals(editor.EditValue, editValue)) editor.EditValue = editValue;
            }
            finally
            {
                pushing = false;
            }
        }
    }
}
