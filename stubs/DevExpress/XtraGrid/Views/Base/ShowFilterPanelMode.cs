// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.
namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode
    {
        Default = 0,
        ShowAlways = 1,
        Never = 2
    }
}
