// Stand-in for the DevExpress WinForms suite (not served by any registry): BreadCrumbSelectedNodeChangedEventHandler.
namespace DevExpress.XtraEditors
{
    public delegate void BreadCrumbSelectedNodeChangedEventHandler(object sender, BreadCrumbSelectedNodeChangedEventArgs e);
}
