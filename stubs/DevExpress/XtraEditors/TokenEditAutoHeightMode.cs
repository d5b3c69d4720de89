// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditAutoHeightMode.
namespace DevExpress.XtraEditors
{
    public enum TokenEditAutoHeightMode { Default = 0, RestrictedExpand = 1, Expand = 2 }
}
