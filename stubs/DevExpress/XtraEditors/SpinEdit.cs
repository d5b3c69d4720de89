// Stand-in for the DevExpress WinForms suite (not served by any registry): SpinEdit.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A number editor: a real NumericUpDown. EditValue and Value are a decimal.</summary>
    public class SpinEdit : BaseSpinEdit
    {
        public SpinEdit()
        {
            var n = Spin;
            n.ValueChanged += (s, e) => { if (!UpdatingInner) SetEditValue(n.Value, false); };
            EditValue = 0m;
        }

        protected override Control CreateInner() => new NumericUpDown { Minimum = decimal.MinValue, Maximum = decimal.MaxValue };
        NumericUpDown Spin => (NumericUpDown)InnerControl;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSpinEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        public override string EditorTypeName => "SpinEdit";

        /// <summary>Raised after the value changed.</summary>
        public event EventHandler ValueChanged;

        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            ValueChanged?.Invoke(this, EventArgs.Empty);
        }

        public decimal Value
        {
            get => EditValue == null || EditValue is DBNull ? 0m : Convert.ToDecimal(EditValue);
            set => EditValue = value;
        }

        // A number typed counts as the value at once (the spinner itself takes it only when it is left).
        protected override void OnInnerTextChanged()
        {
            if (UpdatingInner || !decimal.TryParse(Spin.Text, out var d)) return;
            if (!(Properties.MinValue == 0 && Properties.MaxValue == 0)) d = Math.Min(Math.Max(d, Properties.MinValue), Properties.MaxValue);
            SetEditValue(d, false);
        }

        public override object EditValue
        {
            get => base.EditValue;
            set
            {
                if (value != null && !(value is DBNull) && !(value is decimal))
                {
                    try { value = Convert.ToDecimal(value); }
                    catch (FormatException) { value = 0m; }
                }
                if (value is decimal d && !(Properties.MinValue == 0 && Properties.MaxValue == 0))
                    value = Math.Min(Math.Max(d, Properties.MinValue), Properties.MaxValue);
                base.EditValue = value;
            }
        }

        public override string Text { get => Spin.Text; set => EditValue = value; }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (!(InnerControl is NumericUpDown n)) return;
            var p = Properties;
            bool unlimited = p.MinValue == 0 && p.MaxValue == 0;
            n.Minimum = unlimited ? decimal.MinValue : p.MinValue;
            n.Maximum = unlimited ? decimal.MaxValue : Math.Max(p.MinValue, p.MaxValue);
            n.Increment = p.Increment;
            n.DecimalPlaces = p.DecimalPlaces;
            n.ReadOnly = p.ReadOnly;
            n.InterceptArrowKeys = !p.ReadOnly;
            n.TextAlign = p.Appearance.TextOptions.ToHorizontalAlignment();
        }

        protected override void UpdateInnerControl()
        {
            var n = Spin;
            var v = Value;
            if (v < n.Minimum) v = n.Minimum;
            if (v > n.Maximum) v = n.Maximum;
            if (n.Value != v) n.Value = v;
        }
    }
}
