// Stand-in for the DevExpress WinForms suite (not served by any registry): ColorText.
namespace DevExpress.XtraEditors.Repository
{
    public enum ColorText { Native = 0, Integer = 1 }
}
