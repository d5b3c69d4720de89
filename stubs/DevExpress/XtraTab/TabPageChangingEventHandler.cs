// Stand-in for the DevExpress WinForms suite (not served by any registry): TabPageChangingEventHandler.
namespace DevExpress.XtraTab
{
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);
}
