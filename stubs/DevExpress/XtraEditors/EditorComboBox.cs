// Stand-in for the DevExpress WinForms suite (not served by any registry): EditorComboBox.
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>The real ComboBox inside combo box and lookup editors; its Parent is the editor.</summary>
    internal class EditorComboBox : ComboBox
    {
        public EditorComboBox() { IntegralHeight = false; }

        /// <summary>The value of a bound item's field (e.g. a DataRowView's column).</summary>
        public object ItemValue(object item, string field) => FilterItemOnProperty(item, field);
    }
}
