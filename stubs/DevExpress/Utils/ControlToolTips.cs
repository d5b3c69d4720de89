// Stand-in for the DevExpress WinForms suite (not served by any registry): ControlToolTips.
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Tooltip settings of a stand-in control, shown through its ToolTipController (or the default one).</summary>
    internal class ControlToolTips
    {
        readonly Control owner;
        string text = "", title = "";
        SuperToolTip superTip;
        ToolTipController controller;

        public ControlToolTips(Control owner) { this.owner = owner; }

        public string Text { get => text; set { text = value ?? ""; Apply(); } }
        public string Title { get => title; set { title = value ?? ""; Apply(); } }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; Apply(); } }
        public ToolTipController Controller { get => controller; set { controller = value; Apply(); } }

        void Apply()
        {
            var c = controller ?? ToolTipController.DefaultController;
            c.SetToolTip(owner, text);
            c.SetTitle(owner, title);
            if (superTip != null) c.SetSuperTip(owner, superTip);
            controller?.Attach(owner);
        }
    }
}
