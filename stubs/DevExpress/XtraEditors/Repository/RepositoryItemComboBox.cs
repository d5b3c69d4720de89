// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemComboBox.
using System;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemComboBox : RepositoryItemPopupBase
    {
        readonly ComboBoxItemCollection items;
        int dropDownRows = 7;
        bool sorted;

        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        public event ProcessNewValueEventHandler ProcessNewValue;

        public RepositoryItemComboBox()
        {
            items = CreateItemCollection();
            items.Changed = OnPropertiesChanged;
        }

        protected virtual ComboBoxItemCollection CreateItemCollection() => new ComboBoxItemCollection();

        public override string EditorTypeName => "ComboBoxEdit";
        public ComboBoxItemCollection Items => items;
        public int DropDownRows { get => dropDownRows; set { dropDownRows = value; OnPropertiesChanged(); } }
        public bool Sorted { get => sorted; set { sorted = value; OnPropertiesChanged(); } }
        public bool AutoComplete { get; set; } = true;
        public bool CaseSensitiveSearch { get; set; }
        public bool HighlightedItemStyle { get; set; }
        public bool ImmediatePopup { get; set; }

        internal void RaiseSelectedIndexChanged(object sender)
        {
            if (EventsLocked) return;
            SelectedIndexChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
            (Source as RepositoryItemComboBox)?.SelectedIndexChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
            SelectedValueChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
            (Source as RepositoryItemComboBox)?.SelectedValueChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
        }

        internal bool RaiseProcessNewValue(object sender, ProcessNewValueEventArgs e)
        {
            if (EventsLocked) return false;
            ProcessNewValue?.Invoke(sender ?? OwnerEdit, e);
            (Source as RepositoryItemComboBox)?.ProcessNewValue?.Invoke(sender ?? OwnerEdit, e);
            return e.Handled;
        }

        internal bool HasProcessNewValue => ProcessNewValue != null || (Source as RepositoryItemComboBox)?.ProcessNewValue != null;
    }
}
