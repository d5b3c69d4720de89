// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarItemVisibility.
namespace DevExpress.XtraBars
{
    public enum BarItemVisibility
    {
        Always = 0,
        Never = 1,
        OnlyInCustomizing = 2,
        OnlyInRuntime = 3
    }
}
