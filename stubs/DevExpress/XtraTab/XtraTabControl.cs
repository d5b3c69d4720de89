// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraTabControl.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraTab.ViewInfo;

namespace DevExpress.XtraTab
{
    /// <summary>A tab control: a real TabControl. SelectedPageChanging (cancellable) and SelectedPageChanged are raised
    /// when the selected page changes; hidden pages (PageVisible = False) stay in TabPages.</summary>
    public class XtraTabControl : TabControl, ISupportInitialize, IXtraTab
    {
        /// <summary>
        /// Pages with PageVisible set to False stay in this collection but are taken out of the
        /// WinForms TabPages, whereas DevExpress keeps them in the control and only hides their
        /// headers.
        /// </summary>
        readonly XtraTabPageCollection pages;
        readonly UserLookAndFeel lookAndFeel;
        readonly PageAppearance appearancePage = new PageAppearance();
        readonly AppearanceObject appearance = new AppearanceObject();
        XtraTabPage lastSelected;
        int syncing;
        object images;
        ImageList pageImages;

        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;
        public event EventHandler CloseButtonClick;

        public XtraTabControl()
        {
            pages = new XtraTabPageCollection(this);
            lookAndFeel = new UserLookAndFeel(this);
            appearance.Changed += (s, e) =>
            {
                if (appearance.Options.UseFont && appearance.FontOrNull != null) Font = appearance.GetFont(Font);
                if (appearance.Options.UseBackColor && !appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
            };
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new XtraTabPageCollection TabPages => pages;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public PageAppearance AppearancePage => appearancePage;
        public new AppearanceObject Appearance => appearance;
        /// <summary>
        /// This property and those through ToolTipController are only stored; the stub draws plain
        /// WinForms tabs, whatever paint style, buttons or borders are set.
        /// </summary>
        public string PaintStyleName { get; set; } = "Default";
        /// <summary>
        /// A MultiLine set to False reads back as Default here, unlike DevExpress, which returns
        /// the value that was set.
        /// </summary>
        public DefaultBoolean MultiLine { get => Multiline ? DefaultBoolean.True : DefaultBoolean.Default; set => Multiline = value == DefaultBoolean.True; }
        public ClosePageButtonShowMode ClosePageButtonShowMode { get; set; }
        public TabButtons HeaderButtons { get; set; }
        public HorzAlignment HeaderAutoFill { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public int TabPageWidth { get; set; }
        public bool AllowDrag { get; set; }
        public ToolTipController ToolTipController { get; set; }
        DefaultBoolean showTabHeader = DefaultBoolean.Default;

        /// <summary>False hides the page headers (the pages are picked by code); the pages then fill the control.</summary>
        public DefaultBoolean ShowTabHeader
        {
            get => showTabHeader;
            set
            {
                showTabHeader = value;
                bool hide = value == DefaultBoolean.False;
                // Headers are not removed as in DevExpress but squeezed to flat buttons one pixel
                // high.
                base.Appearance = hide ? TabAppearance.FlatButtons : TabAppearance.Normal;
                SizeMode = hide ? TabSizeMode.Fixed : TabSizeMode.Normal;
                if (hide) ItemSize = new Size(0, 1);
            }
        }
        /// <summary>
        /// Only layout is suspended; painting goes on between BeginUpdate and EndUpdate.
        /// </summary>
        public void BeginUpdate() { SuspendLayout(); }
        public void EndUpdate() { ResumeLayout(); SyncPages(); }
        public DefaultBoolean AllowHotTrack { get; set; }
        /// <summary>
        /// Buttons added here are only kept: the stub never draws them or raises clicks for them,
        /// unlike DevExpress, which shows them in the tab header.
        /// </summary>
        public DevExpress.XtraTab.Buttons.CustomHeaderButtonCollection CustomHeaderButtons { get; } = new DevExpress.XtraTab.Buttons.CustomHeaderButtonCollection();

        /// <summary>An ImageList or ImageCollection the pages' ImageIndex points into.</summary>
        public object Images
        {
            get => images;
            set { images = value; SyncImages(); }
        }

        public XtraTabPage SelectedTabPage
        {
            get => base.SelectedTab as XtraTabPage;
            set { if (value != null && base.TabPages.Contains(value)) base.SelectedTab = value; }
        }

        /// <summary>The index of the selected page in TabPages (hidden pages counted).</summary>
        public int SelectedTabPageIndex
        {
            get => SelectedTabPage == null ? -1 : pages.IndexOf(SelectedTabPage);
            set { if (value >= 0 && value < pages.Count) SelectedTabPage = pages[value]; }
        }

        /// <summary>Puts the visible pages, in order, into the real TabControl.</summary>
        internal void SyncPages()
        {
            syncing++;
            try
            {
                var sel = base.SelectedTab;
                var real = base.TabPages;
                var wanted = new List<TabPage>();
                foreach (XtraTabPage p in pages) if (p.PageVisible) wanted.Add(p);
                bool same = real.Count == wanted.Count;
                for (int i = 0; same && i < wanted.Count; i++) same = real[i] == wanted[i];
                if (!same)
                {
                    SuspendLayout();
                    for (int i = real.Count - 1; i >= 0; i--) if (!wanted.Contains(real[i])) real.RemoveAt(i);
                    for (int i = 0; i < wanted.Count; i++)
                    {
                        if (i < real.Count && real[i] == wanted[i]) continue;
                        if (real.Contains(wanted[i])) real.Remove(wanted[i]);
                        real.Insert(i, wanted[i]);
                    }
                    ResumeLayout();
                    if (sel != null && real.Contains(sel) && base.SelectedTab != sel) base.SelectedTab = sel;
                }
                if (base.SelectedTab == null && real.Count > 0) base.SelectedIndex = 0;
            }
            finally { syncing--; }
            RaiseIfChanged();
        }

        internal void SyncImages()
        {
            var list = ImageCollection.AsImageList(images);
            bool anyImage = false;
            foreach (XtraTabPage p in pages) if (p.Image != null) anyImage = true;
            if (!anyImage) { ImageList = list; return; }
            if (pageImages == null) pageImages = new ImageList { ColorDepth = ColorDepth.Depth32Bit };
            pageImages.Images.Clear();
            if (list != null) { pageImages.ImageSize = list.ImageSize; foreach (Image i in list.Images) pageImages.Images.Add(i); }
            foreach (XtraTabPage p in pages)
                if (p.Image != null) { pageImages.Images.Add(p.Image); p.ImageIndex = pageImages.Images.Count - 1; }
            ImageList = pageImages;
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (syncing == 0 && e.Control is XtraTabPage p && !pages.Contains(p)) { syncing++; try { pages.Add(p); } finally { syncing--; } }
        }

        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (e.Cancel || syncing > 0) return;
            var next = e.TabPage as XtraTabPage;
            if (next != null && !next.PageEnabled) { e.Cancel = true; return; }
            if (SelectedPageChanging != null && next != lastSelected)
            {
                var args = new TabPageChangingEventArgs(lastSelected, next);
                SelectedPageChanging(this, args);
                e.Cancel = args.Cancel;
            }
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            RaiseIfChanged();
        }

        int initCount;

        void RaiseIfChanged()
        {
            if (initCount > 0) return;
            var now = SelectedTabPage;
            if (now == lastSelected) return;
            var prev = lastSelected;
            lastSelected = now;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, now));
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            // No close button is drawn, unlike DevExpress; here CloseButtonClick is raised only by
            // a middle click on a page header, and only when ClosePageButtonShowMode is not
            // Default.
            if (e.Button == MouseButtons.Middle && ClosePageButtonShowMode != ClosePageButtonShowMode.Default)
                for (int i = 0; i < base.TabPages.Count; i++)
                    if (GetTabRect(i).Contains(e.Location)) CloseButtonClick?.Invoke(this, new ClosePageButtonEventArgs((XtraTabPage)base.TabPages[i], SelectedTabPage));
        }

        /// <summary>While the designer code sets the control up, page changes raise no events.</summary>
        public void BeginInit() { initCount++; }
        public void EndInit()
        {
            if (initCount > 0 && --initCount > 0) return;
            initCount++;
            try { SyncPages(); } finally { initCount--; }
            lastSelected = SelectedTabPage ?? (base.TabPages.Count > 0 ? base.TabPages[0] as XtraTabPage : null);
        }

        public int PageCount => pages.Count;
        public IXtraTabPage GetTabPage(int index) => pages[index];
        Control IXtraTab.OwnerControl => this;
    }
}
