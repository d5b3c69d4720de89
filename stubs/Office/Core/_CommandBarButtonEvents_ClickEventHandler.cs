// Stand-in for Microsoft.Office.Core._CommandBarButtonEvents_ClickEventHandler: the handler of a
// command bar button's Click event (setting CancelDefault stops the host's own action).
namespace Microsoft.Office.Core
{
    public delegate void _CommandBarButtonEvents_ClickEventHandler(CommandBarButton Ctrl, ref bool CancelDefault);
}
