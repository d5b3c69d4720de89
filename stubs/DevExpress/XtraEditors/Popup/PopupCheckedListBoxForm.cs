// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupCheckedListBoxForm.
using System.Windows.Forms;

namespace DevExpress.XtraEditors.Popup
{
    /// <summary>The drop-down of a checked combo box: it hosts the checked list box.</summary>
    public class PopupCheckedListBoxForm : PopupBaseForm
    {
        internal PopupCheckedListBoxForm(CheckedListBoxControl list) : base(list) { CheckedListBox = list; }
        public CheckedListBoxControl CheckedListBox { get; }
    }
}
