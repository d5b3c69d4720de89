// Stand-in for the DevExpress WinForms suite (not served by any registry): TabPageChangedEventHandler.
namespace DevExpress.XtraTab
{
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
}
