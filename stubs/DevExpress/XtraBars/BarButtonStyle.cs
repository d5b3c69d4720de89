// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarButtonStyle.
namespace DevExpress.XtraBars
{
    public enum BarButtonStyle
    {
        Default = 0,
        Check = 1,
        DropDown = 2,
        CheckDropDown = 3
    }
}
