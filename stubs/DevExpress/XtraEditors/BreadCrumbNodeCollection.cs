// Stand-in for the DevExpress WinForms suite (not served by any registry): BreadCrumbNodeCollection.
using System.Collections;

namespace DevExpress.XtraEditors
{
    public class BreadCrumbNodeCollection : CollectionBase
    {
        readonly BreadCrumbNode owner;
        internal BreadCrumbNodeCollection(BreadCrumbNode owner) { this.owner = owner; }
        public BreadCrumbNode this[int index] => (BreadCrumbNode)List[index];
        public int Add(BreadCrumbNode node) => List.Add(node);
        public void AddRange(BreadCrumbNode[] nodes) { foreach (var n in nodes) List.Add(n); }
        public void Remove(BreadCrumbNode node) => List.Remove(node);
        public bool Contains(BreadCrumbNode node) => List.Contains(node);
        protected override void OnInsertComplete(int index, object value) { ((BreadCrumbNode)value).ParentNode = owner; }
    }
}
