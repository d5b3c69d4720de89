// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.CellValueChangedEventHandler.
namespace DevExpress.XtraTreeList
{
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
}
