// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipControllerBeforeShowEventHandler.
namespace DevExpress.Utils
{
    public delegate void ToolTipControllerBeforeShowEventHandler(object sender, ToolTipControllerShowEventArgs e);
}
