// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventHandler.
namespace DevExpress.XtraGrid.Views.Grid
{
    public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);
}
