// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarControl.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraNavBar
{
    /// <summary>A navigation bar: each group is a real header button; an expanded group lists its item links (real LinkLabels with their images).</summary>
    public class NavBarControl : Panel, ISupportInitialize
    {
        readonly UserLookAndFeel lookAndFeel;
        int initCount;
        BorderStyles borderStyle;

        public NavBarControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            Groups = new NavBarGroupCollection(this);
            AutoScroll = true;
            BackColor = SystemColors.Window;
            base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        }

        public NavBarGroupCollection Groups { get; }
        public NavItemCollection Items { get; } = new NavItemCollection();
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public NavBarGroup ActiveGroup { get; set; }
        public NavBarDragDrop DragDropFlags { get; set; }
        public bool ExplorerBarShowGroupButtons { get; set; } = true;
        public LinkSelectionModeType LinkSelectionMode { get; set; }
        public OptionsNavPane OptionsNavPane { get; } = new OptionsNavPane();
        public NavBarViewKind PaintStyleKind { get; set; }
        public bool StoreDefaultPaintStyleName { get; set; }
        public string PaintStyleName { get; set; } = "";
        /// <summary>An ImageList or ImageCollection the items' SmallImageIndex points into.</summary>
        public object SmallImages { get; set; }
        public object LargeImages { get; set; }
        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }

        /// <summary>Lays the groups and their links out again.</summary>
        internal void Rebuild()
        {
            if (initCount > 0) return;
            SuspendLayout();
            foreach (Control c in new System.Collections.ArrayList(Controls)) { Controls.Remove(c); c.Dispose(); }
            int y = 0, w = ClientSize.Width;
            foreach (NavBarGroup g in Groups)
            {
                if (!g.Visible) continue;
                var header = new Button { Text = g.Caption, Tag = g, Left = 0, Top = y, Width = w, Height = 24, FlatStyle = FlatStyle.Flat, TextAlign = ContentAlignment.MiddleLeft, Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top };
                header.Click += (s, e) => { var gr = (NavBarGroup)((Button)s).Tag; gr.Expanded = !gr.Expanded; };
                Controls.Add(header);
                y += header.Height;
                if (!g.Expanded) continue;
                foreach (NavBarItemLink link in g.ItemLinks)
                {
                    if (link.Item == null || !link.Item.Visible) continue;
                    // The image stands in its own box left of the text: Mono's LinkLabel draws its text from the left edge
                    // but clips it to the padded area, so a left padding cut the caption's first letters.
                    Controls.Add(new PictureBox { Left = 4, Top = y, Width = 20, Height = 22, SizeMode = PictureBoxSizeMode.CenterImage, Image = ImageCollection.GetImageListImage(SmallImages, link.Item.ImageOptions.SmallImageIndex) });
                    var l = new LinkLabel
                    {
                        Text = link.Item.Caption, Tag = link, Left = 24, Top = y, Width = w - 28, Height = 22, AutoSize = false,
                        TextAlign = ContentAlignment.MiddleLeft, Enabled = link.Item.Enabled, LinkBehavior = LinkBehavior.HoverUnderline,
                        Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top
                    };
                    l.LinkClicked += (s, e) => { var ln = (NavBarItemLink)((LinkLabel)s).Tag; ln.Item.RaiseLinkClicked(ln); };
                    Controls.Add(l);
                    y += l.Height;
                }
            }
            ResumeLayout();
        }

        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0 && --initCount == 0) { foreach (NavBarItem i in Items) i.Changed = Rebuild; Rebuild(); } }
    }
}
