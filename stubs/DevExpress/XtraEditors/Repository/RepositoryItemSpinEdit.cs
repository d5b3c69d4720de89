// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemSpinEdit.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        decimal minValue, maxValue, increment = 1; bool isFloatValue = true;

        public override string EditorTypeName => "SpinEdit";
        protected internal override DevExpress.XtraEditors.Controls.EditorButton CreateDefaultButton() => null;
        /// <summary>Lowest value; MinValue = MaxValue = 0 means no limits.</summary>
        public decimal MinValue { get => minValue; set { minValue = value; OnPropertiesChanged(); } }
        public decimal MaxValue { get => maxValue; set { maxValue = value; OnPropertiesChanged(); } }
        public decimal Increment { get => increment; set { increment = value; OnPropertiesChanged(); } }
        public bool IsFloatValue { get => isFloatValue; set { isFloatValue = value; OnPropertiesChanged(); } }
        public bool AllowMouseWheel { get; set; } = true;

        /// <summary>Decimal places shown: from the mask ("n2", "N00", "d") or 2 for float values, 0 otherwise.</summary>
        internal int DecimalPlaces
        {
            get
            {
                var m = !string.IsNullOrEmpty(Mask.EditMask) ? Mask.EditMask : DisplayFormat.FormatString;
                if (!string.IsNullOrEmpty(m) && (m[0] == 'n' || m[0] == 'N' || m[0] == 'f' || m[0] == 'F'))
                {
                    var digits = m.Substring(1);
                    if (digits.Length == 0) return 2;
                    if (int.TryParse(digits, out int n)) return System.Math.Min(n, 10);
                }
                if (!string.IsNullOrEmpty(m) && (m[0] == 'd' || m[0] == 'D')) return 0;
                return isFloatValue ? 2 : 0;
            }
        }
    }
}
