// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarBaseButtonItem, the base of button and check items:
// a pressed ("down") state shown as the entries' check mark, with radio groups by GroupIndex.
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarBaseButtonItem : BarItem
    {
        private bool down;

        public int GroupIndex { get; set; }

        // Whether choosing the item closes its menu (menus close on every click here).
        public bool CloseSubMenuOnClick { get; set; } = true;
        public DevExpress.Utils.DefaultBoolean CloseSubMenuOnClickMode { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        // The pressed state of a check-style button.
        public bool Down
        {
            get { return IsDown; }
            set { IsDown = value; }
        }

        // The pressed state; entries show it as their check mark.
        internal bool IsDown
        {
            get { return down; }
            set
            {
                if (down == value) return;
                down = value;
                if (down && GroupIndex != 0 && Manager != null)
                {
                    foreach (BarItem other in Manager.Items.ToArray())
                    {
                        BarBaseButtonItem button = other as BarBaseButtonItem;
                        if (button != null && button != this && button.GroupIndex == GroupIndex && button.IsDown) button.IsDown = false;
                    }
                }
                UpdateUI();
                OnDownChanged();
            }
        }

        internal virtual bool Checkable
        {
            get { return false; }
        }

        internal virtual void OnDownChanged()
        {
        }

        internal override void OnClick(BarItemLink link)
        {
            if (Checkable)
            {
                if (!IsDown) IsDown = true;
                else if (GroupIndex == 0) IsDown = false;
            }
            RaiseItemClick(link);
        }

        internal override void ApplyEntry(BarEntry entry)
        {
            base.ApplyEntry(entry);
            ToolStripMenuItem menuItem = entry.Item as ToolStripMenuItem;
            if (menuItem != null) menuItem.Checked = Checkable && down;
            ToolStripButton button = entry.Item as ToolStripButton;
            if (button != null) button.Checked = Checkable && down;
        }
    }
}
