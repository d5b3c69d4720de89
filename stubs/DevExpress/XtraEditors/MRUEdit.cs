// Stand-in for the DevExpress WinForms suite (not served by any registry): MRUEdit.
using System.ComponentModel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A combo box remembering the values entered: a value entered (on leaving the editor) goes to the top of the items.</summary>
    public class MRUEdit : ComboBoxEdit
    {
        public MRUEdit()
        {
            InnerControl.Validated += (s, e) => AddCurrent();
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMRUEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemMRUEdit Properties => (RepositoryItemMRUEdit)base.Properties;
        public override string EditorTypeName => "MRUEdit";

        public event AddingMRUItemEventHandler AddingMRUItem { add => Properties.AddingMRUItem += value; remove => Properties.AddingMRUItem -= value; }

        void AddCurrent()
        {
            var text = Text;
            if (string.IsNullOrEmpty(text)) return;
            var items = Properties.Items;
            int i = items.IndexOf(text);
            if (i == 0) return;
            var e = new AddingMRUItemEventArgs(text);
            if (i < 0 && !Properties.RaiseAddingMRUItem(this, e)) return;
            items.BeginUpdate();
            try
            {
                if (i > 0) items.RemoveAt(i);
                items.Insert(0, e.Item ?? text);
                while (Properties.MaxItemCount > 0 && items.Count > Properties.MaxItemCount) items.RemoveAt(items.Count - 1);
            }
            finally { items.EndUpdate(); }
        }
    }
}
