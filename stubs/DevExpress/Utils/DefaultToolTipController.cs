// Stand-in for the DevExpress WinForms suite (not served by any registry): DefaultToolTipController.
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Component giving access to the application's default tooltip controller.</summary>
    public class DefaultToolTipController : Component
    {
        public DefaultToolTipController() { }
        public DefaultToolTipController(IContainer container) : this() { container?.Add(this); }
        public ToolTipController DefaultController => ToolTipController.DefaultController;
        public void SetToolTip(Control control, string toolTip) { ToolTipController.DefaultController.SetToolTip(control, toolTip); }
        public void SetTitle(Control control, string title) { ToolTipController.DefaultController.SetTitle(control, title); }
        public void SetAllowHtmlText(Control control, DefaultBoolean allow) { }
        public void SetSuperTip(Control control, SuperToolTip tip) { ToolTipController.DefaultController.SetSuperTip(control, tip); }
        public void SetToolTipIconType(Control control, ToolTipIconType type) { }
    }
}
