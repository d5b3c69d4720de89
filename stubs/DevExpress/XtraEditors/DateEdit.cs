// Stand-in for the DevExpress WinForms suite (not served by any registry): DateEdit.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A date editor: a real DateTimePicker. EditValue is a DateTime or null (shown blank; Delete clears it).</summary>
    public class DateEdit : PopupBaseEdit
    {
        public DateEdit()
        {
            var dp = Picker;
            dp.ValueChanged += (s, e) => { if (!UpdatingInner) SetEditValue(dp.Value, false); };
            dp.CloseUp += (s, e) => { if (!UpdatingInner && (EditValue == null || EditValue is DBNull)) SetEditValue(dp.Value, false); };
            dp.KeyDown += (s, e) =>
            {
                if ((e.KeyCode == Keys.Delete || e.KeyCode == Keys.Back) && !Properties.ReadOnly && Properties.AllowNullInput != DevExpress.Utils.DefaultBoolean.False) { EditValue = null; e.Handled = true; }
            };
        }

        protected override Control CreateInner() => new DateTimePicker { Format = DateTimePickerFormat.Custom };
        DateTimePicker Picker => (DateTimePicker)InnerControl;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemDateEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;
        public override string EditorTypeName => "DateEdit";

        /// <summary>The value as a date (DateTime.MinValue when empty).</summary>
        public DateTime DateTime
        {
            get
            {
                var v = EditValue;
                if (v is DateTime d) return d;
                if (v == null || v is DBNull) return DateTime.MinValue;
                return DateTime.TryParse(v.ToString(), out var p) ? p : DateTime.MinValue;
            }
            set => EditValue = value;
        }

        protected override void OnInnerTextChanged() { }

        public override object EditValue
        {
            get => base.EditValue;
            set
            {
                if (value is string s)
                {
                    if (s.Length == 0) value = null;
                    else if (DateTime.TryParse(s, out var d)) value = d;
                }
                base.EditValue = value;
            }
        }

        public override string Text
        {
            get => DisplayText;
            set => EditValue = value;
        }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (!(InnerControl is DateTimePicker dp)) return;
            var p = Properties;
            dp.Enabled = Enabled && !p.ReadOnly && p.Enabled;
            dp.MinDate = p.MinValue > DateTimePicker.MinimumDateTime ? p.MinValue : DateTimePicker.MinimumDateTime;
            dp.MaxDate = p.MaxValue > DateTimePicker.MinimumDateTime && p.MaxValue > dp.MinDate ? p.MaxValue : DateTimePicker.MaximumDateTime;
        }

        protected override void UpdateInnerControl()
        {
            var dp = Picker;
            var v = EditValue;
            if (v is DateTime d && d != DateTime.MinValue)
            {
                dp.CustomFormat = Properties.DateFormat;
                if (d < dp.MinDate) d = dp.MinDate;
                if (d > dp.MaxDate) d = dp.MaxDate;
                if (dp.Value != d) dp.Value = d;
            }
            else dp.CustomFormat = " ";
        }
    }
}
