// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.
namespace DevExpress.XtraBars.Ribbon
{
    public enum ShowPageHeadersMode
    {
        Default = 0,
        Show = 1,
        Hide = 2,
        ShowOnMultiplePages = 3
    }
}
