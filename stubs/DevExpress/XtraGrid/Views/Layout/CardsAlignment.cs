// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Layout.CardsAlignment.
namespace DevExpress.XtraGrid.Views.Layout
{
    public enum CardsAlignment
    {
        Center = 0,
        Near = 1,
        Far = 2
    }
}
