// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Bar, a toolbar, main menu or status bar of a
// BarManager, shown as a real ToolStrip in the manager's dock control (or its standalone dock control).
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class Bar : ToolStrip
    {
        private readonly BarItemLinkCollection itemLinks;
        private readonly LinksInfo linksPersistInfo;
        private readonly BarOptions optionsBar = new BarOptions();
        private BarDockStyle dockStyle = BarDockStyle.Top;
        private StandaloneBarDockControl standaloneBarDockControl;
        private bool visible = true;
        private bool dirty = true;
        private BarPlace shownAs = BarPlace.Toolbar;
        private BarItemAppearances barAppearance;

        public Bar()
        {
            itemLinks = new BarItemLinkCollection(this, OnLinksChanged);
            linksPersistInfo = new LinksInfo(itemLinks);
            GripStyle = ToolStripGripStyle.Hidden;
            BarName = string.Empty;
        }

        public Bar(BarManager manager, string name) : this()
        {
            BarName = name;
            Text = name;
            if (manager != null) manager.Bars.Add(this);
        }

        public BarManager Manager { get; internal set; }
        public string BarName { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public Point FloatLocation { get; set; }
        public int Offset { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        public Size FloatSize { get; set; }
        public int BarItemHorzIndent { get; set; } = -1;
        public int BarItemVertIndent { get; set; } = -1;

        // The bar's looks; the normal look (colours, font) shows on the toolbar.
        public BarItemAppearances BarAppearance
        {
            get
            {
                if (barAppearance == null)
                {
                    barAppearance = new BarItemAppearances();
                    barAppearance.Normal.Changed += delegate { ShowAppearance(); };
                }
                return barAppearance;
            }
        }

        private void ShowAppearance()
        {
            DevExpress.Utils.AppearanceObject normal = barAppearance.Normal;
            if (normal.Options.UseBackColor) BackColor = normal.BackColor;
            if (normal.Options.UseForeColor) ForeColor = normal.ForeColor;
            if (normal.Options.UseFont) Font = normal.Font;
        }

        public BarOptions OptionsBar
        {
            get { return optionsBar; }
        }

        public BarDockStyle DockStyle
        {
            get { return dockStyle; }
            set { dockStyle = value; Relayout(); }
        }

        public StandaloneBarDockControl StandaloneBarDockControl
        {
            get { return standaloneBarDockControl; }
            set { standaloneBarDockControl = value; Relayout(); }
        }

        public new bool Visible
        {
            get { return visible; }
            set
            {
                visible = value;
                base.Visible = value;
                BarDockControl host = Parent as BarDockControl;
                if (host != null) host.FitBars();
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

        // Fills the ToolStrip from the links, as a menu bar, status bar or toolbar.
        internal void Build(BarPlace place)
        {
            if (!dirty && place == shownAs) return;
            dirty = false;
            shownAs = place;
            SuspendLayout();
            BarUI.Fill(Items, itemLinks, place);
            ResumeLayout(true);
            BarDockControl host = Parent as BarDockControl;
            if (host != null) host.FitBars();
        }

        // Mono's overflow can lay out an entry that has come back to the bar as one of its own rows, so it would be drawn
        // (and clicked) over the bar's first entries; the bar then lays its entries out again before it is drawn.
        protected override void OnPaint(PaintEventArgs e)
        {
            if (Misplaced()) PerformLayout();
            base.OnPaint(e);
        }

        // True where an entry shown in the bar does not stand after the one before it.
        private bool Misplaced()
        {
            if (Orientation != Orientation.Horizontal) return false;
            int right = 0;
            foreach (ToolStripItem item in Items)
            {
                if (item.Placement != ToolStripItemPlacement.Main || !item.Available || item.Alignment != ToolStripItemAlignment.Left) continue;
                if (item.Bounds.X < right) return true;
                right = item.Bounds.Right;
            }
            return false;
        }

        private void OnLinksChanged()
        {
            dirty = true;
            if (Manager != null && Manager.IsLaidOut) Build(shownAs);
        }

        private void Relayout()
        {
            if (Manager != null && Manager.IsLaidOut) Manager.LayoutBars();
        }
    }
}
