// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseSpinEdit.
namespace DevExpress.XtraEditors
{
    /// <summary>Base of the spin editors (numbers, times).</summary>
    public class BaseSpinEdit : ButtonEdit
    {
        protected override bool HasOwnDropDownButton => true;
    }
}
