// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarItem, the base of every bar item. An item is shown
// as a real WinForms entry (menu item, toolbar button, label ...) for each of its links; caption, hint, image,
// enabled state and visibility changes go straight to those entries, and clicking one raises ItemClick.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarItem : Component
    {
        private readonly List<BarEntry> entries = new List<BarEntry>();
        private readonly List<BarItemLink> links = new List<BarItemLink>();
        private string caption = string.Empty;
        private string hint = string.Empty;
        private bool enabled = true;
        private BarItemVisibility visibility = BarItemVisibility.Always;
        private BarItemPaintStyle paintStyle = BarItemPaintStyle.Standard;
        private BarShortcut itemShortcut = BarShortcut.Empty;
        private BarItemLinkAlignment alignment = BarItemLinkAlignment.Default;
        private int width;
        private Ribbon.RibbonItemStyles ribbonStyle = Ribbon.RibbonItemStyles.All;
        private BarManager manager;
        private BarItemImageOptions imageOptions;
        private BarItemAppearances itemAppearance;

        public BarItem()
        {
            Name = string.Empty;
        }

        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;

        public string Name { get; set; }
        public int Id { get; set; }
        public object Tag { get; set; }
        public string Description { get; set; }
        public Guid CategoryGuid { get; set; }

        public virtual string Caption
        {
            get { return caption; }
            set { caption = value ?? string.Empty; UpdateUI(); }
        }

        public string Hint
        {
            get { return hint; }
            set { hint = value ?? string.Empty; UpdateUI(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; UpdateUI(); }
        }

        public BarItemVisibility Visibility
        {
            get { return visibility; }
            set
            {
                if (visibility == value) return;
                visibility = value;
                UpdateUI();
                // Links that stand inline in a container change their neighbours' separators too.
                foreach (BarItemLink link in links.ToArray())
                {
                    if (link.Links != null && link.Links.Owner is BarLinkContainerItem) link.Links.OnChanged();
                }
            }
        }

        public BarItemPaintStyle PaintStyle
        {
            get { return paintStyle; }
            set { paintStyle = value; UpdateUI(); }
        }

        public Ribbon.RibbonItemStyles RibbonStyle
        {
            get { return ribbonStyle; }
            set { ribbonStyle = value; UpdateUI(); }
        }

        public BarItemLinkAlignment Alignment
        {
            get { return alignment; }
            set { alignment = value; UpdateUI(); }
        }

        public BarShortcut ItemShortcut
        {
            get { return itemShortcut; }
            set { itemShortcut = value ?? BarShortcut.Empty; UpdateUI(); }
        }

        public int Width
        {
            get { return width; }
            set { width = value; UpdateUI(); }
        }

        // Remembered: entries keep the look of the menus and toolbars they stand in.
        public DevExpress.XtraEditors.Controls.BorderStyles Border { get; set; }
        /// <summary>
        /// This is only stored. Clicking an entry never validates the focused control here, whereas
        /// DevExpress validates it on click when this is true.
        /// </summary>
        public bool CausesValidation { get; set; }
        /// <summary>
        /// This is only stored. In ApplyEntry, menu entries always show the item's shortcut
        /// whatever this holds, whereas DevExpress hides the shortcut when this is False.
        /// </summary>
        public DevExpress.Utils.DefaultBoolean ShowItemShortcut { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        // Colours and font of the item's entries (the normal look is shown).
        public BarItemAppearances ItemAppearance
        {
            get
            {
                if (itemAppearance == null)
                {
                    itemAppearance = new BarItemAppearances();
                    itemAppearance.Normal.Changed += delegate { UpdateUI(); };
                }
                return itemAppearance;
            }
        }

        public BarItemImageOptions ImageOptions
        {
            get
            {
                if (imageOptions == null) imageOptions = new BarItemImageOptions(UpdateUI);
                return imageOptions;
            }
        }

        public Image Glyph
        {
            get { return ImageOptions.Image; }
            set { ImageOptions.Image = value; }
        }

        public Image LargeGlyph
        {
            get { return ImageOptions.LargeImage; }
            set { ImageOptions.LargeImage = value; }
        }

        public int ImageIndex
        {
            get { return ImageOptions.ImageIndex; }
            set { ImageOptions.ImageIndex = value; }
        }

        public int LargeImageIndex
        {
            get { return ImageOptions.LargeImageIndex; }
            set { ImageOptions.LargeImageIndex = value; }
        }

        public BarManager Manager
        {
            get { return manager; }
            set
            {
                if (manager == value) return;
                if (manager != null) manager.Items.Remove(this);
                manager = value;
                if (manager != null && !manager.Items.Contains(this)) manager.Items.Add(this);
                UpdateUI();
            }
        }

        internal void SetManager(BarManager value)
        {
            manager = value;
        }

        // The links showing this item, in bars, menus and submenus.
        public BarItemLink[] Links
        {
            get { return links.ToArray(); }
        }

        // True where the item is shown at run time.
        internal bool IsShown
        {
            get { return visibility == BarItemVisibility.Always || visibility == BarItemVisibility.OnlyInRuntime; }
        }

        public void PerformClick()
        {
            OnClick(links.Count > 0 ? links[0] : null);
        }

        // Called when one of the item's entries is clicked.
        internal virtual void OnClick(BarItemLink link)
        {
            RaiseItemClick(link);
        }

        internal void RaiseItemClick(BarItemLink link)
        {
            ItemClickEventArgs e = new ItemClickEventArgs(this, link);
            // ItemPress is raised here on each click, just before ItemClick and with the same
            // arguments. In DevExpress, ItemPress fires when the item is pressed, before the click
            // is complete.
            ItemPress?.Invoke(this, e);
            ItemClick?.Invoke(this, e);
            if (Manager != null) Manager.RaiseItemClick(e);
        }

        internal void AddLink(BarItemLink link)
        {
            links.Add(link);
        }

        internal void RemoveLink(BarItemLink link)
        {
            links.Remove(link);
        }

        // Makes the real entry for one link at one place; ApplyEntry fills it.
        internal virtual ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            ToolStripItem entry;
            if (place == BarPlace.Menu || place == BarPlace.MainMenu) entry = new ToolStripMenuItem();
            else entry = new ToolStripButton();
            entry.Click += delegate { OnClick(link); };
            return entry;
        }

        internal void Track(BarEntry entry)
        {
            entries.Add(entry);
            entry.Link.Shown.Add(entry.Item);
            entry.Item.Disposed += delegate
            {
                entries.Remove(entry);
                entry.Link.Shown.Remove(entry.Item);
            };
            ApplyEntry(entry);
        }

        // Brings every entry of the item up to date with its properties.
        internal void UpdateUI()
        {
            foreach (BarEntry entry in entries.ToArray()) ApplyEntry(entry);
        }

        internal virtual void ApplyEntry(BarEntry entry)
        {
            ToolStripItem item = entry.Item;
            BarItemLink link = entry.Link;
            bool shown = IsShown && link.Visible;
            // Mono lays out only the overflow of an entry hidden while the bar overflowed, so the bar lays it out when it comes back.
            bool relayout = shown && !item.Available && item.Owner != null;
            item.Available = shown;
            if (relayout) item.Owner.PerformLayout();
            if (entry.Separator != null) entry.Separator.Available = shown;
            item.Enabled = enabled;
            item.Name = Name;
            item.ToolTipText = hint;
            item.Alignment = alignment == BarItemLinkAlignment.Right ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
            string text = link.Caption;
            Image image = GetImage(IsLarge(entry.Place));
            item.Text = text;
            item.Image = image;
            item.DisplayStyle = DisplayStyleOf(entry, image, text);
            if (itemAppearance != null)
            {
                DevExpress.Utils.AppearanceObject normal = itemAppearance.Normal;
                if (normal.Options.UseFont) item.Font = normal.Font;
                if (normal.Options.UseForeColor) item.ForeColor = normal.ForeColor;
                if (normal.Options.UseBackColor) item.BackColor = normal.BackColor;
            }
            if (link.Width > 0 && entry.Place != BarPlace.Menu)
            {
                item.AutoSize = false;
                item.Width = link.Width;
            }
            // The manager runs shortcuts itself (see BarManager); menu entries only show them.
            ToolStripMenuItem menuItem = item as ToolStripMenuItem;
            if (menuItem != null && entry.Place == BarPlace.Menu) menuItem.ShortcutKeyDisplayString = itemShortcut.ToString();
        }

        internal virtual bool IsLarge(BarPlace place)
        {
            return place == BarPlace.Toolbar && ribbonStyle != Ribbon.RibbonItemStyles.All && (ribbonStyle & Ribbon.RibbonItemStyles.Large) != 0;
        }

        private ToolStripItemDisplayStyle DisplayStyleOf(BarEntry entry, Image image, string text)
        {
            if (image == null) return ToolStripItemDisplayStyle.Text;
            if (string.IsNullOrEmpty(text)) return ToolStripItemDisplayStyle.Image;
            if (entry.Place == BarPlace.Menu) return ToolStripItemDisplayStyle.ImageAndText;
            switch (entry.Link.PaintStyle)
            {
                case BarItemPaintStyle.Caption:
                    return ToolStripItemDisplayStyle.Text;
                case BarItemPaintStyle.CaptionGlyph:
                    return ToolStripItemDisplayStyle.ImageAndText;
                default:
                    return entry.Place == BarPlace.MainMenu || IsLarge(entry.Place) ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Image;
            }
        }

        // The item's own image, else the one its manager's image list holds at its index.
        internal Image GetImage(bool large)
        {
            BarItemImageOptions options = ImageOptions;
            if (large)
            {
                if (options.LargeImage != null) return options.LargeImage;
                Image fromList = Manager == null ? null : BarUI.ImageAt(Manager.LargeImages, options.LargeImageIndex);
                if (fromList != null) return fromList;
            }
            if (options.Image != null) return options.Image;
            return Manager == null ? null : BarUI.ImageAt(Manager.Images, options.ImageIndex);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                foreach (BarItemLink link in links.ToArray())
                {
                    if (link.Links != null) link.Links.Remove(link);
                }
                if (manager != null) manager.Items.Remove(this);
            }
            base.Dispose(disposing);
        }

        public override string ToString()
        {
            return caption;
        }
    }
}
