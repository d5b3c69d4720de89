// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.AutoHideContainer, the form edge holding
// auto-hidden dock panels.
using System.Windows.Forms;

namespace DevExpress.XtraBars.Docking
{
    public class AutoHideContainer : Panel
    {
    }
}
