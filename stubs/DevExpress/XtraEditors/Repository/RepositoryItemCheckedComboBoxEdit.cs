// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemCheckedComboBoxEdit.
using System;
using System.Text;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemCheckedComboBoxEdit : RepositoryItemPopupBase
    {
        readonly CheckedListBoxItemCollection items = new CheckedListBoxItemCollection();
        object dataSource; string displayMember = "", valueMember = "";

        public RepositoryItemCheckedComboBoxEdit() { items.Changed = OnPropertiesChanged; }

        public override string EditorTypeName => "CheckedComboBoxEdit";
        public CheckedListBoxItemCollection Items => items;
        public char SeparatorChar { get; set; } = ',';
        public object DataSource { get => dataSource; set { dataSource = value; OnPropertiesChanged(); } }
        public string DisplayMember { get => displayMember; set { displayMember = value ?? ""; OnPropertiesChanged(); } }
        public string ValueMember { get => valueMember; set { valueMember = value ?? ""; OnPropertiesChanged(); } }
        public int DropDownRows { get; set; } = 7;
        public bool ShowButtons { get; set; } = true;

        /// <summary>The checked items' values joined by SeparatorChar (the editor's value).</summary>
        internal string CheckedValues()
        {
            var sb = new StringBuilder();
            foreach (CheckedListBoxItem i in items)
                if (i.CheckState == System.Windows.Forms.CheckState.Checked) { if (sb.Length > 0) sb.Append(SeparatorChar).Append(' '); sb.Append(i.Value); }
            return sb.ToString();
        }

        /// <summary>Checks the items whose values are in the value string.</summary>
        internal void CheckValues(object value)
        {
            var parts = Convert.ToString(value ?? "").Split(SeparatorChar);
            foreach (CheckedListBoxItem i in items)
            {
                bool on = false;
                foreach (var p in parts) if (p.Trim().Length > 0 && p.Trim() == Convert.ToString(i.Value)) on = true;
                i.CheckState = on ? System.Windows.Forms.CheckState.Checked : System.Windows.Forms.CheckState.Unchecked;
            }
        }

        public override string GetDisplayText(DevExpress.Utils.FormatInfo format, object editValue)
        {
            if (editValue == null || editValue is DBNull) return NullText;
            var parts = Convert.ToString(editValue).Split(SeparatorChar);
            var sb = new StringBuilder();
            foreach (var p in parts)
            {
                var v = p.Trim(); if (v.Length == 0) continue;
                string text = v;
                foreach (CheckedListBoxItem i in items) if (Convert.ToString(i.Value) == v) { text = i.ToString(); break; }
                if (sb.Length > 0) sb.Append(SeparatorChar).Append(' ');
                sb.Append(text);
            }
            return sb.ToString();
        }
    }
}
