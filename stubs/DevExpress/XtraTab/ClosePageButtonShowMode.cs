// Stand-in for the DevExpress WinForms suite (not served by any registry): ClosePageButtonShowMode.
namespace DevExpress.XtraTab
{
    public enum ClosePageButtonShowMode { Default = 0, InActiveTabPageHeader, InAllTabPageHeaders, InTabControlHeader, InAllTabPagesAndTabControlHeader, InActiveTabPageAndTabControlHeader, InAllTabPagesAndActiveTabPageHeader, InActiveTabPageHeaderAndOnMouseHover }
}
