// Stand-in for the DevExpress WinForms suite (not served by any registry): RadioGroupItem.
namespace DevExpress.XtraEditors.Controls
{
    /// <summary>A radio button of a RadioGroup: its value and caption.</summary>
    public class RadioGroupItem
    {
        internal System.Action Changed;
        object value; string description = ""; bool enabled = true, visible = true;

        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { this.value = value; this.description = description ?? ""; }
        public RadioGroupItem(object value, string description, bool enabled) : this(value, description) { this.enabled = enabled; }
        public RadioGroupItem(object value, string description, bool enabled, object tag) : this(value, description, enabled) { Tag = tag; }
        /// <summary>
        /// The accessibleName argument is dropped in this stub, unlike DevExpress, whose
        /// RadioGroupItem keeps it as the item's AccessibleName.
        /// </summary>
        public RadioGroupItem(object value, string description, bool enabled, object tag, string accessibleName) : this(value, description, enabled, tag) { }

        public object Value { get => value; set { this.value = value; Changed?.Invoke(); } }
        public string Description { get => description; set { description = value ?? ""; Changed?.Invoke(); } }
        public bool Enabled { get => enabled; set { enabled = value; Changed?.Invoke(); } }
        public bool Visible { get => visible; set { visible = value; Changed?.Invoke(); } }
        public object Tag { get; set; }
        public override string ToString() => description;
    }
}
