// Stand-in for the DevExpress WinForms suite (not served by any registry): TimeEdit.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A time editor: a real DateTimePicker with up/down buttons. EditValue and Time are a DateTime.</summary>
    public class TimeEdit : BaseSpinEdit
    {
        public TimeEdit()
        {
            var dp = Picker;
            dp.ValueChanged += (s, e) => { if (!UpdatingInner) SetEditValue(dp.Value, false); };
        }

        protected override Control CreateInner() => new DateTimePicker { Format = DateTimePickerFormat.Custom, ShowUpDown = true };
        DateTimePicker Picker => (DateTimePicker)InnerControl;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTimeEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemTimeEdit Properties => (RepositoryItemTimeEdit)base.Properties;
        public override string EditorTypeName => "TimeEdit";

        public DateTime Time
        {
            get => EditValue is DateTime d ? d : DateTime.MinValue;
            set => EditValue = value;
        }

        protected override void OnInnerTextChanged() { }

        public override object EditValue
        {
            get => base.EditValue;
            set
            {
                if (value is TimeSpan ts) value = DateTime.Today.Add(ts);
                else if (value is string s && DateTime.TryParse(s, out var d)) value = d;
                base.EditValue = value;
            }
        }

        public override string Text { get => Picker.Text; set => EditValue = value; }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is DateTimePicker dp) { dp.CustomFormat = Properties.TimeFormatString; dp.Enabled = Enabled && !Properties.ReadOnly && Properties.Enabled; }
        }

        protected override void UpdateInnerControl()
        {
            var dp = Picker;
            if (EditValue is DateTime d && d >= dp.MinDate && d <= dp.MaxDate) { dp.CustomFormat = Properties.TimeFormatString; if (dp.Value != d) dp.Value = d; }
            else dp.CustomFormat = " ";
        }
    }
}
