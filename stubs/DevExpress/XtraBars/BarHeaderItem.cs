// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarHeaderItem, a bold heading inside a menu.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarHeaderItem : BarItem
    {
        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            ToolStripLabel entry = new ToolStripLabel();
            entry.Font = new Font(entry.Font, FontStyle.Bold);
            return entry;
        }
    }
}
