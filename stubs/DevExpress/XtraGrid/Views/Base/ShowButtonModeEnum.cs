// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.
namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowButtonModeEnum
    {
        Default = 0,
        ShowAlways = 1,
        ShowForFocusedRow = 2,
        ShowForFocusedCell = 3,
        ShowOnlyInEditor = 4
    }
}
