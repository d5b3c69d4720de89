// Stand-in for the DevExpress WinForms suite (not served by any registry): LookUpEditBase.
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A lookup editor: a real drop-down list of the rows of Properties.DataSource showing DisplayMember;
    /// EditValue is the chosen row's ValueMember field.</summary>
    public class LookUpEditBase : PopupBaseEdit
    {
        IBindingList watched;

        public LookUpEditBase()
        {
            if (InnerControl is EditorComboBox cb)
            {
                cb.SelectedIndexChanged += (s, e) => OnComboSelected();
                cb.KeyDown += OnComboKeyDown;
            }
            else InnerControl.KeyDown += OnComboKeyDown;
        }

        protected override Control CreateInner() => new EditorComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
        internal EditorComboBox Combo => (EditorComboBox)InnerControl;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEditBase();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemLookUpEditBase Properties => (RepositoryItemLookUpEditBase)base.Properties;
        public override string EditorTypeName => "LookUpEditBase";

        public event ProcessNewValueEventHandler ProcessNewValue { add => Properties.ProcessNewValue += value; remove => Properties.ProcessNewValue -= value; }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var cb = InnerControl as EditorComboBox;
            if (cb == null) return;
            var p = Properties;
            cb.Enabled = Enabled && !p.ReadOnly && p.Enabled;
            cb.MaxDropDownItems = Math.Max(1, p.DropDownRows);
            FillRows(cb);
        }

        /// <summary>Puts the data source's rows into the real ComboBox (without binding it, so lookups on one table don't move together).</summary>
        void FillRows(EditorComboBox cb)
        {
            var p = Properties;
            var rows = p.Rows;
            var bl = rows as IBindingList;
            if (!ReferenceEquals(bl, watched))
            {
                if (watched != null) watched.ListChanged -= OnListChanged;
                watched = bl;
                if (watched != null) watched.ListChanged += OnListChanged;
            }
            innerFill++;
            try
            {
                cb.BeginUpdate();
                cb.Items.Clear();
                cb.DisplayMember = p.DisplayMember;
                if (rows != null) foreach (var r in rows) cb.Items.Add(r);
                cb.EndUpdate();
            }
            finally { innerFill--; }
            RefreshInner();
        }

        int innerFill;

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (InnerControl is EditorComboBox cb && !IsDisposed) FillRows(cb);
        }

        protected override void UpdateInnerControl()
        {
            var cb = InnerControl as EditorComboBox;
            if (cb == null) { base.UpdateInnerControl(); return; }
            int index = IndexOfValue(EditValue);
            innerFill++;
            try { if (cb.SelectedIndex != index) cb.SelectedIndex = index; }
            finally { innerFill--; }
        }

        protected int IndexOfValue(object value)
        {
            if (value == null || value is DBNull) return -1;
            var cb = InnerControl as EditorComboBox;
            if (cb == null) return -1;
            for (int i = 0; i < cb.Items.Count; i++)
                if (RepositoryItemLookUpEditBase.SameValue(RepositoryItemLookUpEditBase.FieldValue(cb.Items[i], Properties.ValueMember), value)) return i;
            return -1;
        }

        void OnComboSelected()
        {
            if (UpdatingInner || innerFill > 0) return;
            var row = ((EditorComboBox)InnerControl).SelectedItem;
            SetEditValue(row == null ? null : RepositoryItemLookUpEditBase.FieldValue(row, Properties.ValueMember), false);
        }

        protected override void OnInnerTextChanged() { }

        void OnComboKeyDown(object sender, KeyEventArgs e)
        {
            if ((e.KeyCode == Keys.Delete || (e.KeyCode == Keys.D0 && e.Control)) && !Properties.ReadOnly && Properties.AllowNullInput != DevExpress.Utils.DefaultBoolean.False)
            {
                EditValue = null;
                e.Handled = true;
            }
        }

        public override string Text
        {
            get => DisplayText;
            set
            {
                var row = Properties.GetDataSourceRowByDisplayValue(value);
                EditValue = row == null ? null : RepositoryItemLookUpEditBase.FieldValue(row, Properties.ValueMember);
            }
        }

        public override string DisplayText => Properties.GetDisplayText(EditValue);

        public int ItemIndex
        {
            get => IndexOfValue(EditValue);
            set
            {
                var rows = Properties.Rows;
                EditValue = rows != null && value >= 0 && value < rows.Count ? RepositoryItemLookUpEditBase.FieldValue(rows[value], Properties.ValueMember) : null;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && watched != null) { watched.ListChanged -= OnListChanged; watched = null; }
            base.Dispose(disposing);
        }
    }
}
