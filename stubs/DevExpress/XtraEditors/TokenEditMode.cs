// Stand-in for the DevExpress WinForms suite (not served by any registry): TokenEditMode.
namespace DevExpress.XtraEditors
{
    public enum TokenEditMode { Default = 0, Manual = 1, TokenList = 2 }
}
