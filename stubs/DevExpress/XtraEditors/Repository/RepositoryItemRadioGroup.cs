// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemRadioGroup.
using System;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemRadioGroup : RepositoryItem
    {
        readonly RadioGroupItemCollection items = new RadioGroupItemCollection();
        int columns;

        public event EventHandler SelectedIndexChanged;

        public RepositoryItemRadioGroup() { items.Changed = OnPropertiesChanged; }

        public override string EditorTypeName => "RadioGroup";
        public RadioGroupItemCollection Items => items;
        /// <summary>Columns the buttons are laid out in (0: one row when the editor is wide, else one column).</summary>
        public int Columns { get => columns; set { columns = value; OnPropertiesChanged(); } }
        public RadioGroupItemsLayout ItemsLayout { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public RadioItemHorzAlignment ItemHorzAlignment { get; set; }

        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            int i = items.GetItemIndexByValue(editValue);
            return i >= 0 ? items[i].Description : base.GetDisplayText(format, editValue);
        }

        internal void RaiseSelectedIndexChanged(object sender)
        {
            if (EventsLocked) return;
            SelectedIndexChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
            (Source as RepositoryItemRadioGroup)?.SelectedIndexChanged?.Invoke(sender ?? OwnerEdit, EventArgs.Empty);
        }
    }
}
