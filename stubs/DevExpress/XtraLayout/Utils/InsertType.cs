// Stand-in for the DevExpress WinForms suite (not served by any registry): InsertType.
namespace DevExpress.XtraLayout.Utils
{
    public enum InsertType { Left = 0, Right = 1, Top = 2, Bottom = 3 }
}
