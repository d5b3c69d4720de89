// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonButton: a ribbon button; PerformClick (the
// user's click) raises Click while it is enabled and visible.
using System.Drawing;
using Microsoft.Office.Core;

namespace Microsoft.Office.Tools.Ribbon
{
    public class RibbonButton : RibbonControl
    {
        public RibbonControlSize ControlSize { get; set; }
        public Image Image { get; set; }
        public bool ShowImage { get; set; }
        public bool ShowLabel { get; set; } = true;

        public event RibbonControlEventHandler Click;

        public void PerformClick()
        {
            if (!Enabled || !Visible) return;
            HostEvents.Raise(Click, this, new RibbonControlEventArgs(this));
        }
    }
}
