// Stand-in for the DevExpress WinForms suite (not served by any registry): CheckedComboBoxEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Popup;
using DevExpress.XtraEditors.PopupForm;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A drop-down of check boxes (a real checked list box in a drop-down). EditValue is the checked values joined by SeparatorChar.</summary>
    public class CheckedComboBoxEdit : PopupBaseEdit
    {
        PopupCheckedListBoxForm window;
        public override PopupBaseForm PopupWindow => window;
        CheckedListBoxControl list;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckedComboBoxEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemCheckedComboBoxEdit Properties => (RepositoryItemCheckedComboBoxEdit)base.Properties;
        public override string EditorTypeName => "CheckedComboBoxEdit";

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is TextBox tb) tb.ReadOnly = true;
        }

        protected override void OnInnerTextChanged() { }
        public override string DisplayText => Properties.GetDisplayText(EditValue);

        public void CheckAll() { foreach (CheckedListBoxItem i in Properties.Items) i.CheckState = CheckState.Checked; EditValue = Properties.CheckedValues(); }
        public void SetEditValue(object value) { EditValue = value; }
        /// <summary>The value (and the text shown) from the items' check states, once code has set them.</summary>
        public void RefreshEditValue() { EditValue = Properties.CheckedValues(); }

        protected override void OpenPopupWindow()
        {
            Properties.CheckValues(EditValue);
            list = new CheckedListBoxControl { CheckOnClick = true, BorderStyle = BorderStyles.NoBorder, Font = Font };
            foreach (CheckedListBoxItem i in Properties.Items) list.Items.Add(i);
            int h = Math.Min(Math.Max(1, Properties.Items.Count), Math.Max(1, Properties.DropDownRows)) * list.ItemHeight + 4;
            list.Size = new Size(Math.Max(Width, 120), h); // the drop-down centres its control: one of another size is shifted out of sight
            window = new PopupCheckedListBoxForm(list);
            window.PopupClosed += (s, e) => { EditValue = Properties.CheckedValues(); OnPopupWindowClosed(PopupCloseMode.Normal, true); window.Dispose(); window = null; list = null; };
            window.ShowUnder(this, list.Size);
        }

        protected override void ClosePopupWindow(PopupCloseMode mode) { window?.Close(); }
    }
}
