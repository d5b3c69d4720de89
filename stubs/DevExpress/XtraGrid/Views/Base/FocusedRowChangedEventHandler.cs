// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler.
namespace DevExpress.XtraGrid.Views.Base
{
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
}
