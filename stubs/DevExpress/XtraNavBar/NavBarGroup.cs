// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarGroup.
using System.ComponentModel;
using DevExpress.Utils;

namespace DevExpress.XtraNavBar
{
    /// <summary>A group of a navigation bar: a caption that expands to show its item links.</summary>
    public class NavBarGroup : Component
    {
        string caption = ""; bool expanded;
        internal NavBarControl Owner { get; set; }

        public NavBarGroup() { ItemLinks = new NavItemLinkCollection(this); }
        public NavBarGroup(string caption) : this() { this.caption = caption ?? ""; }

        public string Caption { get => caption; set { caption = value ?? ""; OnChanged(); } }
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public bool Expanded { get => expanded; set { expanded = value; OnChanged(); } }
        public bool Visible { get; set; } = true;
        public DefaultBoolean AllowHtmlString { get; set; }
        public int SelectedLinkIndex { get; set; } = -1;
        public NavItemLinkCollection ItemLinks { get; }

        internal void OnChanged() { Owner?.Rebuild(); }
    }
}
