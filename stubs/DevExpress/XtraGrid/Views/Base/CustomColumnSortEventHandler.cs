// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.CustomColumnSortEventHandler.
namespace DevExpress.XtraGrid.Views.Base
{
    public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);
}
