// Stand-in for the DevExpress WinForms suite (not served by any registry): PersistentRepository.
using System.ComponentModel;

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>A component holding repository items shared by several controls.</summary>
    public class PersistentRepository : Component
    {
        public PersistentRepository() { }
        public PersistentRepository(IContainer container) : this() { container?.Add(this); }
        public RepositoryItemCollection Items { get; } = new RepositoryItemCollection();
    }
}
