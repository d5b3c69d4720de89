// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemMRUEdit.
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemMRUEdit : RepositoryItemComboBox
    {
        public event AddingMRUItemEventHandler AddingMRUItem;
        public override string EditorTypeName => "MRUEdit";
        public int MaxItemCount { get; set; } = 10;
        public bool AllowRemoveMRUItems { get; set; } = true;

        internal bool RaiseAddingMRUItem(object sender, AddingMRUItemEventArgs e)
        {
            if (!EventsLocked) { AddingMRUItem?.Invoke(sender ?? OwnerEdit, e); (Source as RepositoryItemMRUEdit)?.AddingMRUItem?.Invoke(sender ?? OwnerEdit, e); }
            return !e.Cancel;
        }
    }
}
