// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.PopupMenu, a context menu of bar item links, shown
// as a real ContextMenuStrip; BeforePopup (cancelable) and Popup are raised before it opens, CloseUp after it closes.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class PopupMenu : ContextMenuStrip, ISupportInitialize, DevExpress.Utils.Menu.IDXDropDownControl
    {
        private readonly BarItemLinkCollection itemLinks;
        private readonly LinksInfo linksPersistInfo;
        private bool prepared;
        private Ribbon.RibbonControl ribbon;

        public PopupMenu()
        {
            itemLinks = new BarItemLinkCollection(this, OnLinksChanged);
            linksPersistInfo = new LinksInfo(itemLinks);
        }

        public PopupMenu(IContainer container) : this()
        {
            if (container != null) container.Add(this);
        }

        public PopupMenu(BarManager manager) : this()
        {
            Manager = manager;
        }

        public event CancelEventHandler BeforePopup;
        public event EventHandler Popup;

        public BarManager Manager { get; set; }

        // A caption shown as a heading at the top of the menu.
        public string MenuCaption { get; set; }
        public bool ShowCaption { get; set; }

        // A ribbon's popup menu uses the ribbon's items.
        public Ribbon.RibbonControl Ribbon
        {
            get { return ribbon; }
            set
            {
                ribbon = value;
                if (value != null) Manager = value.Manager;
            }
        }

        public BarItemLinkCollection ItemLinks
        {
            get { return itemLinks; }
        }

        public LinksInfo LinksPersistInfo
        {
            get { return linksPersistInfo; }
        }

        public BarItemLink AddItem(BarItem item)
        {
            return itemLinks.Add(item);
        }

        public void AddItems(BarItem[] items)
        {
            itemLinks.AddRange(items);
        }

        // Opens the menu at a point in screen coordinates.
        public void ShowPopup(Point point)
        {
            if (!Prepare()) return;
            prepared = true;
            try
            {
                Show(point);
            }
            finally
            {
                prepared = false;
            }
        }

        // As a drop-down button's menu: opens under the button.
        void DevExpress.Utils.Menu.IDXDropDownControl.Show(DevExpress.Utils.Menu.IDXMenuManager manager, Control control, Point pos)
        {
            ShowPopup(control.PointToScreen(pos));
        }

        public void ShowPopup(BarManager manager, Point point)
        {
            if (manager != null) Manager = manager;
            ShowPopup(point);
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        // Raises BeforePopup and Popup and fills the menu; false when a handler canceled it.
        private bool Prepare()
        {
            CancelEventArgs cancel = new CancelEventArgs();
            BeforePopup?.Invoke(this, cancel);
            if (cancel.Cancel) return false;
            Popup?.Invoke(this, EventArgs.Empty);
            BarUI.Fill(Items, itemLinks, BarPlace.Menu);
            if (ShowCaption && !string.IsNullOrEmpty(MenuCaption)) Items.Insert(0, BarUI.Heading(MenuCaption));
            return true;
        }

        protected override void OnOpening(CancelEventArgs e)
        {
            // Opened as a control's context menu rather than by ShowPopup.
            if (!prepared) e.Cancel = !Prepare();
            if (!e.Cancel) e.Cancel = Items.Count == 0;
            base.OnOpening(e);
        }

        private void OnLinksChanged()
        {
            if (Visible) BarUI.Fill(Items, itemLinks, BarPlace.Menu);
        }

        // Lets a drop-down entry (of a drop-down button) show a popup menu's links or a popup control.
        internal static void Attach(ToolStripDropDownItem entry, object dropDownControl)
        {
            PopupMenu menu = dropDownControl as PopupMenu;
            if (menu != null)
            {
                BarUI.Fill(entry.DropDownItems, menu.itemLinks, BarPlace.Menu);
                entry.DropDownOpening += delegate
                {
                    CancelEventArgs cancel = new CancelEventArgs();
                    menu.BeforePopup?.Invoke(menu, cancel);
                    menu.Popup?.Invoke(menu, EventArgs.Empty);
                    BarUI.Fill(entry.DropDownItems, menu.itemLinks, BarPlace.Menu);
                };
                entry.Disposed += delegate { BarUI.Clear(entry.DropDownItems); };
                return;
            }
            Control control = dropDownControl as Control;
            if (control != null)
            {
                ToolStripControlHost host = new ToolStripControlHost(control);
                entry.DropDownItems.Add(host);
                // The control stays the caller's: it is taken out of the host before the entry goes.
                entry.Disposed += delegate { entry.DropDownItems.Remove(host); };
            }
        }
    }
}
