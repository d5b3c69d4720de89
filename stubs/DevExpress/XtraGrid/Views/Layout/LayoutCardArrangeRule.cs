// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.
namespace DevExpress.XtraGrid.Views.Layout
{
    public enum LayoutCardArrangeRule
    {
        ShowWholeCards = 0,
        AllowPartialCards = 1
    }
}
