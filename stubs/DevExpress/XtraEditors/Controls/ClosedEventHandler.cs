// Stand-in for the DevExpress WinForms suite (not served by any registry): ClosedEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ClosedEventHandler(object sender, ClosedEventArgs e);
}
