// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemCollection.
using System.Collections;

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The repository items a grid, tree list or bar manager keeps for its cell editors.</summary>
    public class RepositoryItemCollection : CollectionBase
    {
        public RepositoryItemCollection() { }
        public RepositoryItem this[int index] => (RepositoryItem)List[index];
        public RepositoryItem this[string name] { get { foreach (RepositoryItem i in List) if (i.Name == name) return i; return null; } }
        /// <summary>Adds the item once; Nothing is not added (-1), as the suite documents.</summary>
        public int Add(RepositoryItem item) => item == null ? -1 : List.Contains(item) ? List.IndexOf(item) : List.Add(item);
        public RepositoryItem Add(string editorTypeName)
        {
            var t = typeof(RepositoryItem).Assembly.GetType("DevExpress.XtraEditors.Repository.RepositoryItem" + editorTypeName.Replace("Edit", "Edit"));
            var item = t != null ? (RepositoryItem)System.Activator.CreateInstance(t) : new RepositoryItemTextEdit();
            List.Add(item); return item;
        }
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(RepositoryItem item) => List.Remove(item);
        public bool Contains(RepositoryItem item) => List.Contains(item);
        public int IndexOf(RepositoryItem item) => List.IndexOf(item);
    }
}
