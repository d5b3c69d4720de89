// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarEditItem, an editor inside a bar, shown as a
// real text box whose text follows EditValue; ShowingEditor can stop the user from editing it.
using System;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarEditItem : BarItem
    {
        private object editValue;

        public event ItemCancelEventHandler ShowingEditor;

        public object Edit { get; set; }

        public object EditValue
        {
            get { return editValue; }
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                UpdateUI();
            }
        }

        public void Refresh()
        {
            UpdateUI();
        }

        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            ToolStripTextBox entry = new ToolStripTextBox();
            entry.Enter += delegate
            {
                ItemCancelEventArgs e = new ItemCancelEventArgs(this, link);
                ShowingEditor?.Invoke(this, e);
                entry.ReadOnly = e.Cancel;
            };
            entry.TextChanged += delegate
            {
                if (!entry.ReadOnly && entry.Focused) EditValue = entry.Text;
            };
            return entry;
        }

        internal override void ApplyEntry(BarEntry entry)
        {
            base.ApplyEntry(entry);
            string text = editValue == null ? string.Empty : editValue.ToString();
            if (entry.Item.Text != text) entry.Item.Text = text;
            entry.Item.DisplayStyle = ToolStripItemDisplayStyle.Text;
        }
    }
}
