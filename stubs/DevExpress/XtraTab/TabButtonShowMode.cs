// Stand-in for the DevExpress WinForms suite (not served by any registry): TabButtonShowMode.
namespace DevExpress.XtraTab
{
    public enum TabButtonShowMode { Default = 0, Always = 1, WhenNeeded = 2, Never = 3 }
}
