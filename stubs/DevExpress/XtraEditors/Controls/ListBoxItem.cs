// Stand-in for the DevExpress WinForms suite (not served by any registry): ListBoxItem.
namespace DevExpress.XtraEditors.Controls
{
    /// <summary>A list box item: a value and the text shown for it.</summary>
    public class ListBoxItem
    {
        public ListBoxItem() { }
        public ListBoxItem(object value) { Value = value; }
        public ListBoxItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; }
        public object Tag { get; set; }
        public override string ToString() => Description ?? System.Convert.ToString(Value);
    }
}
