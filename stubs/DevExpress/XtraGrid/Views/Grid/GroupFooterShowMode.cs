// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.
namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GroupFooterShowMode
    {
        Hidden = 0,
        VisibleIfExpanded = 1,
        VisibleAlways = 2
    }
}
