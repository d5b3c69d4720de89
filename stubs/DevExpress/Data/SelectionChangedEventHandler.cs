// Stand-in for the DevExpress WinForms suite (not served by any registry): SelectionChangedEventHandler.
namespace DevExpress.Data
{
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);
}
