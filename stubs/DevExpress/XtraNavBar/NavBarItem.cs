// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarItem.
using System.ComponentModel;

namespace DevExpress.XtraNavBar
{
    /// <summary>An item of a navigation bar, shown through its links in groups.</summary>
    public class NavBarItem : Component
    {
        string caption = "";
        internal System.Action Changed;

        public NavBarItem() { ImageOptions.Changed = () => Changed?.Invoke(); }
        public NavBarItem(string caption) : this() { this.caption = caption ?? ""; }

        public string Caption { get => caption; set { caption = value ?? ""; Changed?.Invoke(); } }
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public string Hint { get; set; } = "";
        public NavBarImageOptions ImageOptions { get; } = new NavBarImageOptions();
        public int SmallImageIndex { get => ImageOptions.SmallImageIndex; set => ImageOptions.SmallImageIndex = value; }

        /// <summary>Raised when one of the item's links is clicked (the item is the sender).</summary>
        public event NavBarLinkEventHandler LinkClicked;

        internal void RaiseLinkClicked(NavBarItemLink link) { LinkClicked?.Invoke(this, new NavBarLinkEventArgs(link)); }
    }
}
