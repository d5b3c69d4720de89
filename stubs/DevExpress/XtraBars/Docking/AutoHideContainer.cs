// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.AutoHideContainer, the form edge holding
// auto-hidden dock panels.
using System.Windows.Forms;

namespace DevExpress.XtraBars.Docking
{
    public class AutoHideContainer : Panel
    {
        // A panel shown from the edge is seen whole (the edge as high as the panel), and takes no room once hidden:
        // the form's fill control has what is left.
        public AutoHideContainer()
        {
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
        }
    }
}
