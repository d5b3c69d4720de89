// Part of the stand-in for the DevExpress WinForms suite (XtraBars): one real WinForms entry (menu item, toolbar
// button, label ...) shown for a bar item link, with the separator drawn before it when the link begins a group.
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    internal sealed class BarEntry
    {
        public BarEntry(BarItemLink link, ToolStripItem item, BarPlace place)
        {
            Link = link;
            Item = item;
            Place = place;
        }

        public BarItemLink Link { get; private set; }
        public ToolStripItem Item { get; private set; }
        public BarPlace Place { get; private set; }
        public ToolStripSeparator Separator { get; set; }
    }
}
