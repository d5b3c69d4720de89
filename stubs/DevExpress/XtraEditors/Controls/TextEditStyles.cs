// Stand-in for the DevExpress WinForms suite (not served by any registry): TextEditStyles.
namespace DevExpress.XtraEditors.Controls
{
    public enum TextEditStyles { Standard = 0, DisableTextEditor = 1, HideTextEditor = 2 }
}
