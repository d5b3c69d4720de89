// Stand-in for the DevExpress WinForms suite (not served by any registry): RoundedPanelBorderStyle.
namespace DevExpress.XtraEditors
{
    public enum RoundedPanelBorderStyle { Default = 0, Style1 = 1, Style2 = 2, Style3 = 3, None = 4 }
}
