// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.CellValueChangedEventHandler.
namespace DevExpress.XtraGrid.Views.Base
{
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
}
