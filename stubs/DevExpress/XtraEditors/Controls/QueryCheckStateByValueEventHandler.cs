// Stand-in for the DevExpress WinForms suite (not served by any registry): QueryCheckStateByValueEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void QueryCheckStateByValueEventHandler(object sender, QueryCheckStateByValueEventArgs e);
}
