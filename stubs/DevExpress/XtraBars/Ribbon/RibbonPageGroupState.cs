// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPageGroupState.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonPageGroupState
    {
        Auto = 0,
        Expanded = 1,
        Collapsed = 2
    }
}
