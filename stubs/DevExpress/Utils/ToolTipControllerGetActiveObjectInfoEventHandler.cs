// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipControllerGetActiveObjectInfoEventHandler.
namespace DevExpress.Utils
{
    public delegate void ToolTipControllerGetActiveObjectInfoEventHandler(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e);
}
