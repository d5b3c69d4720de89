// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.ScrollVisibility.
namespace DevExpress.XtraGrid.Views.Base
{
    public enum ScrollVisibility
    {
        Never = 0,
        Horizontal = 1,
        Vertical = 2,
        Both = 3,
        Auto = 4,
        Always = 5
    }
}
