// Stand-in for the DevExpress WinForms suite (not served by any registry): NavItemCollection.
using System.Collections;

namespace DevExpress.XtraNavBar
{
    public class NavItemCollection : CollectionBase
    {
        public NavBarItem this[int index] => (NavBarItem)List[index];
        public int Add(NavBarItem item) => List.Add(item);
        public void AddRange(NavBarItem[] items) { foreach (var i in items) List.Add(i); }
    }
}
