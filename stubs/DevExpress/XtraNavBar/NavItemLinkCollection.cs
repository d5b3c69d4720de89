// Stand-in for the DevExpress WinForms suite (not served by any registry): NavItemLinkCollection.
using System.Collections;

namespace DevExpress.XtraNavBar
{
    public class NavItemLinkCollection : CollectionBase
    {
        readonly NavBarGroup group;
        internal NavItemLinkCollection(NavBarGroup group) { this.group = group; }
        public NavBarItemLink this[int index] => (NavBarItemLink)List[index];
        public NavBarItemLink Add(NavBarItem item) { var l = new NavBarItemLink(item); List.Add(l); return l; }
        public void AddRange(NavBarItemLink[] links) { foreach (var l in links) List.Add(l); }
        protected override void OnInsertComplete(int index, object value) { ((NavBarItemLink)value).Group = group; group.OnChanged(); }
        protected override void OnRemoveComplete(int index, object value) => group.OnChanged();
        protected override void OnClearComplete() => group.OnChanged();
    }
}
