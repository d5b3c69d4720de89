// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonControl, shown as a real tab control
// along the top of its form: one tab per ribbon page, each holding a toolbar of its groups' items. Its items belong
// to a bar manager of its own, so clicks raise ItemClick as on any bar.
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonControl : TabControl, ISupportInitialize, DevExpress.Utils.Menu.IDXMenuManager
    {
        private readonly BarManager manager = new BarManager();
        private readonly RibbonPageCollection pages;
        private readonly BarButtonItem expandCollapseItem = new BarButtonItem { Visibility = BarItemVisibility.Never };
        private readonly RibbonQuickAccessToolbar toolbar = new RibbonQuickAccessToolbar();

        public RibbonControl()
        {
            pages = new RibbonPageCollection(this);
            Dock = DockStyle.Top;
            Height = 125;
            manager.Form = this;
            manager.ItemClick += (sender, e) => ItemClick?.Invoke(this, e);
        }

        public event ItemClickEventHandler ItemClick;

        // The bar manager owning the ribbon's items.
        public BarManager Manager
        {
            get { return manager; }
        }

        public BarManagerItems Items
        {
            get { return manager.Items; }
        }

        public DevExpress.XtraEditors.Repository.RepositoryItemCollection RepositoryItems
        {
            get { return manager.RepositoryItems; }
        }

        public RibbonPageCollection Pages
        {
            get { return pages; }
        }

        public object Images
        {
            get { return manager.Images; }
            set { manager.Images = value; }
        }

        public int MaxItemId
        {
            get { return manager.MaxItemId; }
            set { manager.MaxItemId = value; }
        }

        public BarButtonItem ExpandCollapseItem
        {
            get { return expandCollapseItem; }
        }

        public RibbonQuickAccessToolbar Toolbar
        {
            get { return toolbar; }
        }

        public bool AllowMinimizeRibbon { get; set; } = true;
        public RibbonControlStyle RibbonStyle { get; set; }
        public object ShowExpandCollapseButton { get; set; }
        public ShowPageHeadersMode ShowPageHeadersMode { get; set; }
        public bool ShowToolbarCustomizeItem { get; set; } = true;
        public RibbonQuickAccessToolbarLocation ToolbarLocation { get; set; }

        public void BeginInit()
        {
            manager.BeginInit();
        }

        public void EndInit()
        {
            manager.EndInit();
            foreach (RibbonPage page in pages) page.Build();
        }
    }
}
