// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.CustomColumnDataEventHandler.
namespace DevExpress.XtraGrid.Views.Base
{
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);
}
