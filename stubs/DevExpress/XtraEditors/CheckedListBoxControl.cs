// Stand-in for the DevExpress WinForms suite (not served by any registry): CheckedListBoxControl.
namespace DevExpress.XtraEditors
{
    public class CheckedListBoxControl : BaseCheckedListBoxControl
    {
    }
}
