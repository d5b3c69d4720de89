// Stand-in for the DevExpress WinForms suite (not served by any registry): CheckStyles.
namespace DevExpress.XtraEditors.Controls
{
    public enum CheckStyles { Default = -1, Standard = 0, Radio = 1, UserDefined = 2, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16 }
}
