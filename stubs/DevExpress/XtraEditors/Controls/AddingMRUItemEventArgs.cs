// Stand-in for the DevExpress WinForms suite (not served by any registry): AddingMRUItemEventArgs.
using System.ComponentModel;

namespace DevExpress.XtraEditors.Controls
{
    public class AddingMRUItemEventArgs : CancelEventArgs
    {
        public AddingMRUItemEventArgs(object item) { Item = item; }
        public object Item { get; set; }
    }
}
