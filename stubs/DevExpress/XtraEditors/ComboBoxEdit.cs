// Stand-in for the DevExpress WinForms suite (not served by any registry): ComboBoxEdit.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A combo box editor: a real ComboBox filled from Properties.Items; EditValue is the chosen item (or the typed text).</summary>
    public class ComboBoxEdit : PopupBaseEdit
    {
        public ComboBoxEdit()
        {
            var cb = Combo;
            cb.SelectedIndexChanged += (s, e) => OnComboSelectedIndexChanged();
            cb.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) ProcessNewText(); };
            cb.Validating += (s, e) => ProcessNewText();
        }

        protected override Control CreateInner() => new EditorComboBox();
        internal EditorComboBox Combo => (EditorComboBox)InnerControl;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemComboBox();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        public override string EditorTypeName => "ComboBoxEdit";

        public event EventHandler SelectedIndexChanged { add => Properties.SelectedIndexChanged += value; remove => Properties.SelectedIndexChanged -= value; }
        public event EventHandler SelectedValueChanged { add => Properties.SelectedValueChanged += value; remove => Properties.SelectedValueChanged -= value; }
        public event ProcessNewValueEventHandler ProcessNewValue { add => Properties.ProcessNewValue += value; remove => Properties.ProcessNewValue -= value; }

        int lastIndex = -1;

        public int SelectedIndex
        {
            get => Combo.SelectedIndex;
            set => EditValue = value >= 0 && value < Properties.Items.Count ? ItemValue(Properties.Items[value]) : null;
        }

        public object SelectedItem
        {
            get => Combo.SelectedIndex >= 0 ? Properties.Items[Combo.SelectedIndex] : null;
            set => EditValue = value;
        }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var cb = InnerControl as EditorComboBox;
            if (cb == null) return;
            var p = Properties;
            var style = p.TextEditStyle == TextEditStyles.Standard && !p.ReadOnly ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            if (cb.DropDownStyle != style) cb.DropDownStyle = style;
            cb.MaxDropDownItems = Math.Max(1, p.DropDownRows);
            cb.MaxLength = p.MaxLength;
            // ReadOnly disables the inner ComboBox here, so it looks greyed out, while a read-only
            // DevExpress ComboBoxEdit stays enabled and only blocks changes.
            cb.Enabled = Enabled && !p.ReadOnly && p.Enabled;
            FillItems(cb);
        }

        /// <summary>Puts Properties.Items into the real ComboBox.</summary>
        protected virtual void FillItems(ComboBox cb)
        {
            var items = Properties.Items;
            bool same = cb.Items.Count == items.Count;
            for (int i = 0; same && i < items.Count; i++) same = ReferenceEquals(cb.Items[i], items[i]);
            if (same) return;
            cb.BeginUpdate();
            try
            {
                cb.Items.Clear();
                foreach (var i in items) cb.Items.Add(i ?? "");
            }
            finally { cb.EndUpdate(); }
            // The selected index is where the value now stands in the new list (as DevExpress
            // reckons it), so a later change of value from there raises SelectedIndexChanged.
            lastIndex = FindItemIndex(EditValue);
        }

        protected override void UpdateInnerControl()
        {
            var cb = Combo;
            int index = FindItemIndex(EditValue);
            if (cb.SelectedIndex != index) cb.SelectedIndex = index;
            if (index < 0 && cb.DropDownStyle == ComboBoxStyle.DropDown)
            {
                var t = DisplayText;
                if (cb.Text != t) cb.Text = t;
            }
            // lastIndex stays as it was: an index changed from code raises SelectedIndexChanged and
            // SelectedValueChanged in OnEditValueChanged, as a user's choice does.
        }

        protected int FindItemIndex(object value)
        {
            if (value == null || value is DBNull) return -1;
            var items = Properties.Items;
            for (int i = 0; i < items.Count; i++) if (Equals(ItemValue(items[i]), value)) return i;
            var s = value.ToString();
            for (int i = 0; i < items.Count; i++) if (ItemText(items[i]) == s) return i;
            return -1;
        }

        protected virtual string ItemText(object item) => item is ImageComboBoxItem ic ? ic.Description : Convert.ToString(item);

        public override string DisplayText
        {
            get
            {
                int i = FindItemIndex(EditValue);
                if (i >= 0) return ItemText(Properties.Items[i]);
                return base.DisplayText;
            }
        }

        void OnComboSelectedIndexChanged()
        {
            if (UpdatingInner) return;
            int i = Combo.SelectedIndex;
            if (i >= 0) SetEditValue(ItemValue(Properties.Items[i]), false);
            RaiseIndexChanged();
        }

        void RaiseIndexChanged()
        {
            if (Combo.SelectedIndex == lastIndex) return;
            lastIndex = Combo.SelectedIndex;
            Properties.RaiseSelectedIndexChanged(this);
        }

        /// <summary>The value an item stands for (the item itself; image combo items give their Value).</summary>
        protected virtual object ItemValue(object item) => item;

        protected override void OnInnerTextChanged()
        {
            if (UpdatingInner) return;
            var cb = Combo;
            if (cb.DropDownStyle != ComboBoxStyle.DropDown) return;
            if (cb.SelectedIndex >= 0 && cb.Text == ItemText(Properties.Items[cb.SelectedIndex])) return;
            int i = FindItemIndex(cb.Text);
            SetEditValue(i >= 0 ? ItemValue(Properties.Items[i]) : (object)cb.Text, false);
            RaiseIndexChanged();
        }

        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            if (!UpdatingInner) RaiseIndexChanged();
        }

        /// <summary>Typed text that is no item: ProcessNewValue handlers may add it.</summary>
        void ProcessNewText()
        {
            var cb = Combo;
            if (!Properties.HasProcessNewValue || cb.DropDownStyle != ComboBoxStyle.DropDown || cb.Text.Length == 0) return;
            if (FindItemIndex(cb.Text) >= 0) return;
            var e = new ProcessNewValueEventArgs(cb.Text);
            if (Properties.RaiseProcessNewValue(this, e)) { EditValue = e.DisplayValue; RefreshInner(); }
        }

    }
}
