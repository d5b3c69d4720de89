// Stand-in for the DevExpress WinForms suite (not served by any registry): ListBoxControl.
namespace DevExpress.XtraEditors
{
    public class ListBoxControl : BaseListBoxControl
    {
    }
}
