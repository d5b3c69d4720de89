// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarManager, the component that owns a form's bar
// items and bars. Once initialized it puts each bar as a real ToolStrip into its dock control (the main menu as a menu
// bar, the status bar as a status strip) and raises ItemClick for every item clicked.
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarManager : Component, ISupportInitialize, DevExpress.Utils.Menu.IDXMenuManager
    {
        private readonly Bars bars;
        private readonly BarManagerItems items;
        private readonly BarDockControls dockControls;
        private Control form;
        private Bar mainMenu;
        private Bar statusBar;
        private int initializing;

        public BarManager()
        {
            bars = new Bars(this);
            items = new BarManagerItems(this);
            dockControls = new BarDockControls(this);
        }

        public BarManager(IContainer container) : this()
        {
            if (container != null) container.Add(this);
        }

        public event ItemClickEventHandler ItemClick;

        private ShortcutFilter shortcutFilter;

        public Bars Bars
        {
            get { return bars; }
        }

        public BarManagerItems Items
        {
            get { return items; }
        }

        public BarDockControls DockControls
        {
            get { return dockControls; }
        }

        // The form (or container control) whose edges hold the bars.
        public Control Form
        {
            get { return form; }
            set
            {
                form = value;
                if (form != null && shortcutFilter == null)
                {
                    shortcutFilter = new ShortcutFilter(this);
                    Application.AddMessageFilter(shortcutFilter);
                }
                if (initializing == 0) LayoutBars();
            }
        }

        public Bar MainMenu
        {
            get { return mainMenu; }
            set { mainMenu = value; Relayout(); }
        }

        public Bar StatusBar
        {
            get { return statusBar; }
            set { statusBar = value; Relayout(); }
        }

        public object Images { get; set; }

        // The editors of the manager's edit items.
        public DevExpress.XtraEditors.Repository.RepositoryItemCollection RepositoryItems { get; } = new DevExpress.XtraEditors.Repository.RepositoryItemCollection();

        public Docking.DockManager DockManager { get; set; }

        // The editor of an edit item that has the focus, or null.
        public DevExpress.XtraEditors.BaseEdit ActiveEditor
        {
            get
            {
                foreach (BarItem item in items.ToArray())
                {
                    BarEditItem edit = item as BarEditItem;
                    DevExpress.XtraEditors.BaseEdit editor = edit == null ? null : edit.FocusedEditor();
                    if (editor != null) return editor;
                }
                return null;
            }
        }
        public object LargeImages { get; set; }
        public BarAndDockingController Controller { get; set; }
        public int MaxItemId { get; set; }
        public bool AllowCustomization { get; set; }
        public bool AllowQuickCustomization { get; set; }
        public bool AllowShowToolbarsPopup { get; set; }
        public bool AllowMoveBarOnToolbar { get; set; }
        public bool ShowFullMenus { get; set; }

        // True once the bars have been put on the form; later changes show at once.
        internal bool IsLaidOut { get; private set; }

        public void BeginInit()
        {
            initializing++;
        }

        public void EndInit()
        {
            if (initializing > 0) initializing--;
            if (initializing == 0) LayoutBars();
        }

        public void BeginUpdate()
        {
            BeginInit();
        }

        public void EndUpdate()
        {
            EndInit();
        }

        // Runs the item whose shortcut the keys are, when the manager's form has the focus.
        internal bool ProcessShortcut(Control target, Keys keys)
        {
            if (form == null || target == null || keys == Keys.None) return false;
            Form owner = form as Form ?? form.FindForm();
            if (owner == null || target.FindForm() != owner) return false;
            foreach (BarItem item in items.ToArray())
            {
                if (item.ItemShortcut.Key != keys || !item.Enabled || !item.IsShown) continue;
                item.PerformClick();
                return true;
            }
            return false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && shortcutFilter != null)
            {
                Application.RemoveMessageFilter(shortcutFilter);
                shortcutFilter = null;
            }
            base.Dispose(disposing);
        }

        internal void RaiseItemClick(ItemClickEventArgs e)
        {
            ItemClick?.Invoke(this, e);
        }

        internal void Relayout()
        {
            if (IsLaidOut && initializing == 0) LayoutBars();
        }

        // Builds every bar and puts it into the dock control its dock style names.
        internal void LayoutBars()
        {
            if (form == null) return;
            IsLaidOut = true;
            foreach (Bar bar in bars.ToArray())
            {
                bar.Build(bar == mainMenu ? BarPlace.MainMenu : bar == statusBar ? BarPlace.StatusBar : BarPlace.Toolbar);
                bar.Visible = bar.Visible;
            }
            foreach (BarDockControl dock in dockControls.ToArray().Concat(StandaloneControls()).Distinct())
            {
                BarDockControl target = dock;
                Bar[] placed = bars.ToArray().Where(b => DockControlFor(b) == target).ToArray();
                dock.PlaceBars(placed);
            }
        }

        private BarDockControl[] StandaloneControls()
        {
            return bars.ToArray().Where(b => b.DockStyle == BarDockStyle.Standalone && b.StandaloneBarDockControl != null)
                .Select(b => (BarDockControl)b.StandaloneBarDockControl).ToArray();
        }

        // The dock control a bar goes to: its standalone control, or the one along the form's matching edge
        // (made and put on the form when the designer gave none).
        private BarDockControl DockControlFor(Bar bar)
        {
            if (bar.DockStyle == BarDockStyle.Standalone) return bar.StandaloneBarDockControl;
            DockStyle edge;
            switch (bar.DockStyle)
            {
                case BarDockStyle.Left: edge = DockStyle.Left; break;
                case BarDockStyle.Right: edge = DockStyle.Right; break;
                case BarDockStyle.Bottom: edge = DockStyle.Bottom; break;
                case BarDockStyle.Top: edge = DockStyle.Top; break;
                default: return null;
            }
            BarDockControl dock = dockControls.ToArray().FirstOrDefault(d => d.Dock == edge && !(d is StandaloneBarDockControl));
            if (dock == null)
            {
                dock = new BarDockControl { Dock = edge, Manager = this };
                form.Controls.Add(dock);
            }
            return dock;
        }
    }
}
