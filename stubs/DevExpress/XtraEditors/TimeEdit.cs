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
            dp.ValueChanged += (s, e) => { if (!UpdatingInner && !dp.Waking) SetEditValue(dp.Value, false); };
        }

        protected override Control CreateInner() => new TimePicker { Owner = this, Format = DateTimePickerFormat.Custom, ShowUpDown = true };
        TimePicker Picker => (TimePicker)InnerControl;

        /// <summary>The picker. An empty one shows no fields; a click or key first gives it the time format at 00:00,
        /// with its first part selected, so spinning and typing start there. The value stays empty until a part changes.</summary>
        class TimePicker : DateTimePicker
        {
            internal TimeEdit Owner;
            internal bool Waking;

            void Wake()
            {
                if (CustomFormat != " ") return;
                Waking = true;
                try
                {
                    Value = DateTime.Today;
                    CustomFormat = Owner.Properties.TimeFormatString;
                    Refresh();
                    // Mono's picker spins and types into its selected part only; a Right key selects the first.
                    base.OnKeyDown(new KeyEventArgs(Keys.Right));
                }
                finally { Waking = false; }
            }

            protected override void OnMouseDown(MouseEventArgs e) { Wake(); base.OnMouseDown(e); }
            protected override void OnKeyDown(KeyEventArgs e) { Wake(); base.OnKeyDown(e); }
            protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Owner.RefreshInner(); }
        }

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

        public override string Text { get => EditValue is DateTime ? Picker.Text : ""; set => EditValue = value; }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is DateTimePicker dp) { dp.CustomFormat = Properties.TimeFormatString; dp.Enabled = Enabled && !Properties.ReadOnly && Properties.Enabled; }
        }

        protected override void UpdateInnerControl()
        {
            var dp = Picker;
            if (EditValue is DateTime d)
            {
                if (d < dp.MinDate || d > dp.MaxDate) d = DateTime.Today.Add(d.TimeOfDay); // the picker's range: its time of day is shown
                dp.CustomFormat = Properties.TimeFormatString;
                if (dp.Value != d) dp.Value = d;
            }
            else dp.CustomFormat = " ";
            dp.Invalidate();
        }
    }
}
