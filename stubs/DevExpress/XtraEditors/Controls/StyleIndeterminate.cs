// Stand-in for the DevExpress WinForms suite (not served by any registry): StyleIndeterminate.
namespace DevExpress.XtraEditors.Controls
{
    public enum StyleIndeterminate { Unchecked = 0, Inactive = 1, Grayed = 2 }
}
