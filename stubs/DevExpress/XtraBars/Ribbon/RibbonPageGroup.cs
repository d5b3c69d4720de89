// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPageGroup, a group of item links on a
// ribbon page; hiding it or changing its links redraws the page.
using System.ComponentModel;
using System.Drawing;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroup : Component
    {
        private readonly BarItemLinkCollection itemLinks;
        private bool visible = true;

        public RibbonPageGroup()
        {
            itemLinks = new BarItemLinkCollection(this, Changed);
        }

        public RibbonPage Page { get; internal set; }
        public string Name { get; set; }
        public string Text { get; set; }

        public BarItemLinkCollection ItemLinks
        {
            get { return itemLinks; }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Changed(); }
        }

        public bool AllowMinimize { get; set; } = true;
        public bool ShowCaptionButton { get; set; } = true;
        public object CaptionButtonVisible { get; set; }
        public bool AllowTextClipping { get; set; } = true;
        public RibbonPageGroupState State { get; set; }
        public Image Glyph { get; set; }
        public int ImageIndex { get; set; } = -1;

        // The small button at the group's corner (shown when something handles it).
        public event System.EventHandler<RibbonPageGroupEventArgs> CaptionButtonClick;

        internal bool HasCaptionButton { get { return ShowCaptionButton && CaptionButtonClick != null; } }

        internal void RaiseCaptionButtonClick()
        {
            CaptionButtonClick?.Invoke(this, new RibbonPageGroupEventArgs());
        }

        private void Changed()
        {
            if (Page != null) Page.Build();
        }
    }
}
