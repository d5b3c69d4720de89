// Stand-in for the DevExpress WinForms suite (not served by any registry): TabOrientation.
namespace DevExpress.XtraTab
{
    public enum TabOrientation { Default = 0, Horizontal = 1, Vertical = 2 }
}
