// Stand-in for the DevExpress WinForms suite (not served by any registry): ProcessNewValueEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ProcessNewValueEventHandler(object sender, ProcessNewValueEventArgs e);
}
