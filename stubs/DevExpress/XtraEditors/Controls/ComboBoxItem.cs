// Stand-in for the DevExpress WinForms suite (not served by any registry): ComboBoxItem.
namespace DevExpress.XtraEditors.Controls
{
    /// <summary>A combo box item holding a value.</summary>
    public class ComboBoxItem
    {
        public ComboBoxItem() { }
        public ComboBoxItem(object value) { Value = value; }
        public object Value { get; set; }
        public override string ToString() => System.Convert.ToString(Value);
    }
}
