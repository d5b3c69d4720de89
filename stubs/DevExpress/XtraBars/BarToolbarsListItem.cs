// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarToolbarsListItem, a submenu listing the manager's
// bars with a check mark each; choosing one shows or hides that bar.
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarToolbarsListItem : BarItem
    {
        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            ToolStripDropDownItem entry = place == BarPlace.Toolbar ? (ToolStripDropDownItem)new ToolStripDropDownButton() : new ToolStripMenuItem();
            entry.DropDownOpening += delegate
            {
                entry.DropDownItems.Clear();
                if (Manager == null) return;
                foreach (Bar bar in Manager.Bars)
                {
                    Bar shown = bar;
                    ToolStripMenuItem choice = new ToolStripMenuItem(string.IsNullOrEmpty(bar.Text) ? bar.BarName : bar.Text) { Checked = bar.Visible };
                    choice.Click += delegate { shown.Visible = !shown.Visible; };
                    entry.DropDownItems.Add(choice);
                }
            };
            entry.DropDownItems.Add(new ToolStripMenuItem());
            return entry;
        }
    }
}
