// Stand-in for the DevExpress WinForms suite (not served by any registry): LabelLineOrientation.
namespace DevExpress.XtraEditors
{
    public enum LabelLineOrientation { Default = 0, Horizontal = 1, Vertical = 2 }
}
