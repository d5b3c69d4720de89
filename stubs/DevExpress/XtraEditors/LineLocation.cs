// Stand-in for the DevExpress WinForms suite (not served by any registry): LineLocation.
namespace DevExpress.XtraEditors
{
    public enum LineLocation { Default = 0, Top = 1, Bottom = 2, Left = 3, Right = 4, Center = 5 }
}
