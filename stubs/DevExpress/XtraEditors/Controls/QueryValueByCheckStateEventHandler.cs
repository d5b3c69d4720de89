// Stand-in for the DevExpress WinForms suite (not served by any registry): QueryValueByCheckStateEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void QueryValueByCheckStateEventHandler(object sender, QueryValueByCheckStateEventArgs e);
}
