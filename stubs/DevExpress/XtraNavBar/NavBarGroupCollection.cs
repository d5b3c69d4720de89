// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarGroupCollection.
using System.Collections;

namespace DevExpress.XtraNavBar
{
    public class NavBarGroupCollection : CollectionBase
    {
        readonly NavBarControl owner;
        internal NavBarGroupCollection(NavBarControl owner) { this.owner = owner; }
        public NavBarGroup this[int index] => (NavBarGroup)List[index];
        public NavBarGroup Add(string caption) { var g = new NavBarGroup(caption); List.Add(g); return g; }
        public int Add(NavBarGroup group) => List.Add(group);
        public void AddRange(NavBarGroup[] groups) { foreach (var g in groups) List.Add(g); }
        protected override void OnInsertComplete(int index, object value) { ((NavBarGroup)value).Owner = owner; owner.Rebuild(); }
        protected override void OnRemoveComplete(int index, object value) { ((NavBarGroup)value).Owner = null; owner.Rebuild(); }
        protected override void OnClearComplete() => owner.Rebuild();
    }
}
