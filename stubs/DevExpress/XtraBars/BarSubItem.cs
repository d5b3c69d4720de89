// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarSubItem, a submenu: a menu item or toolbar
// drop-down button whose drop-down shows the item's links; Popup is raised each time it opens.
using System;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarSubItem : BarLinkContainerItem
    {
        public BarSubItem()
        {
        }

        public BarSubItem(BarManager manager, string caption)
        {
            Caption = caption;
            Manager = manager;
        }

        public event EventHandler Popup;

        // A caption shown as a heading at the top of the submenu.
        public string MenuCaption { get; set; }
        public bool ShowMenuCaption { get; set; }

        private void FillDropDown(ToolStripDropDownItem entry)
        {
            BarUI.Fill(entry.DropDownItems, ItemLinks, BarPlace.Menu);
            if (ShowMenuCaption && !string.IsNullOrEmpty(MenuCaption)) entry.DropDownItems.Insert(0, BarUI.Heading(MenuCaption));
        }

        internal override bool ExpandsInline
        {
            get { return false; }
        }

        internal override void OnLinksChanged()
        {
            foreach (BarItemLink link in Links)
            {
                foreach (ToolStripItem shown in link.Shown.ToArray())
                {
                    ToolStripDropDownItem dropDown = shown as ToolStripDropDownItem;
                    if (dropDown != null) FillDropDown(dropDown);
                }
            }
        }

        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            ToolStripDropDownItem entry;
            if (place == BarPlace.Menu || place == BarPlace.MainMenu) entry = new ToolStripMenuItem();
            else entry = new ToolStripDropDownButton();
            FillDropDown(entry);
            entry.DropDownOpening += delegate
            {
                Popup?.Invoke(this, EventArgs.Empty);
                FillDropDown(entry);
            };
            entry.Click += delegate
            {
                // An empty submenu gets its links from its Popup handler.
                if (entry.DropDownItems.Count > 0) return;
                Popup?.Invoke(this, EventArgs.Empty);
                FillDropDown(entry);
                if (entry.DropDownItems.Count > 0) entry.ShowDropDown();
            };
            entry.Disposed += delegate { BarUI.Clear(entry.DropDownItems); };
            return entry;
        }
    }
}
