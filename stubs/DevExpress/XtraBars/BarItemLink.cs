// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarItemLink, one appearance of a bar item in a bar, menu or submenu.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarItemLink
    {
        private bool beginGroup;
        private bool visible = true;
        private string userCaption;
        private BarItemPaintStyle? userPaintStyle;
        private int userWidth;

        internal BarItemLink(BarItem item, BarItemLinkCollection links)
        {
            Item = item;
            Links = links;
        }

        public BarItem Item { get; private set; }

        // The collection holding this link (its owner is the bar, menu or submenu).
        internal BarItemLinkCollection Links { get; set; }

        public bool BeginGroup
        {
            get { return beginGroup; }
            set { beginGroup = value; Changed(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Changed(); }
        }

        internal string Caption
        {
            get { return userCaption ?? Item.Caption; }
        }

        internal string UserCaption
        {
            get { return userCaption; }
            set { userCaption = value; Changed(); }
        }

        internal BarItemPaintStyle PaintStyle
        {
            get { return userPaintStyle ?? Item.PaintStyle; }
        }

        internal BarItemPaintStyle UserPaintStyle
        {
            get { return userPaintStyle ?? BarItemPaintStyle.Standard; }
            set { userPaintStyle = value; Item.UpdateUI(); }
        }

        internal int Width
        {
            get { return userWidth > 0 ? userWidth : Item.Width; }
        }

        internal int UserWidth
        {
            get { return userWidth; }
            set { userWidth = value; Item.UpdateUI(); }
        }

        internal string KeyTip { get; set; }

        // The real menu or toolbar entries this link is shown as right now.
        internal readonly List<ToolStripItem> Shown = new List<ToolStripItem>();

        // Gives the keyboard focus to the link's entry (an editor entry's box, else the entry itself).
        public void Focus()
        {
            foreach (ToolStripItem shown in Shown)
            {
                ToolStripControlHost host = shown as ToolStripControlHost;
                if (host != null && host.Control != null) host.Control.Focus();
                else shown.Select();
                return;
            }
        }

        private void Changed()
        {
            if (Links != null) Links.OnChanged();
        }
    }
}
