// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarDockControl, the strip along a form's edge that
// holds a BarManager's bars; it sizes itself to the bars it shows.
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarDockControl : Panel
    {
        private BarManager manager;
        private DevExpress.Utils.AppearanceObject appearance;

        // The control's background look.
        public DevExpress.Utils.AppearanceObject Appearance
        {
            get
            {
                if (appearance == null)
                {
                    appearance = new DevExpress.Utils.AppearanceObject();
                    appearance.Changed += delegate { if (appearance.Options.UseBackColor) BackColor = appearance.BackColor; };
                }
                return appearance;
            }
        }

        public BarManager Manager
        {
            get { return manager; }
            set
            {
                manager = value;
                if (manager != null && !manager.DockControls.Contains(this)) manager.DockControls.Add(this);
            }
        }

        // Puts the given bars in this control, first rows at the edge, and fits the control's size to them.
        internal void PlaceBars(Bar[] bars)
        {
            SuspendLayout();
            foreach (Bar bar in Controls.OfType<Bar>().Except(bars).ToArray()) Controls.Remove(bar);
            bool vertical = Dock == DockStyle.Left || Dock == DockStyle.Right;
            DockStyle edge = Dock == DockStyle.Bottom ? DockStyle.Bottom : Dock == DockStyle.Right ? DockStyle.Right : vertical ? DockStyle.Left : DockStyle.Top;
            // The control brought to the front last is laid out innermost, so the first row ends up at the edge.
            foreach (Bar bar in bars.OrderBy(b => b.DockRow).ThenBy(b => b.DockCol))
            {
                bar.Dock = edge;
                StandaloneBarDockControl standalone = this as StandaloneBarDockControl;
                if (vertical || (standalone != null && standalone.IsVertical)) bar.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
                if (bar.Parent != this) Controls.Add(bar);
                bar.BringToFront();
            }
            ResumeLayout(true);
            FitBars();
        }

        // Sizes the control to its visible bars.
        internal void FitBars()
        {
            if (Dock == DockStyle.Fill) return;
            bool vertical = Dock == DockStyle.Left || Dock == DockStyle.Right;
            int size = 0;
            foreach (Bar bar in Controls.OfType<Bar>())
            {
                if (!bar.Visible) continue;
                size += vertical ? bar.PreferredSize.Width : bar.PreferredSize.Height;
            }
            if (vertical) Width = size;
            else Height = size;
        }
    }
}
