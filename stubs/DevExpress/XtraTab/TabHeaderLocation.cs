// Stand-in for the DevExpress WinForms suite (not served by any registry): TabHeaderLocation.
namespace DevExpress.XtraTab
{
    public enum TabHeaderLocation { Top = 0, Left = 1, Right = 2, Bottom = 3 }
}
