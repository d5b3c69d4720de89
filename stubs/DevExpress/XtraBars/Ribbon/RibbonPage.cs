// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPage, a ribbon tab showing the items of
// its visible groups in one toolbar, group after group.
using System.Collections.Generic;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPage : TabPage
    {
        private readonly List<RibbonPageGroup> groups = new List<RibbonPageGroup>();
        private readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden };

        public RibbonPage()
        {
            Controls.Add(strip);
        }

        public RibbonControl Ribbon { get; internal set; }

        public RibbonPageGroupCollection Groups
        {
            get { return new RibbonPageGroupCollection(groups, this); }
        }

        // Fills the page's toolbar from its groups.
        internal void Build()
        {
            strip.SuspendLayout();
            BarUI.Clear(strip.Items);
            foreach (RibbonPageGroup group in groups)
            {
                if (!group.Visible) continue;
                if (strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator());
                ToolStrip part = new ToolStrip();
                BarUI.Fill(part.Items, group.ItemLinks, BarPlace.Toolbar);
                while (part.Items.Count > 0)
                {
                    // Mono does not take an item off the strip it leaves, so it is taken off first.
                    ToolStripItem item = part.Items[0];
                    part.Items.RemoveAt(0);
                    strip.Items.Add(item);
                }
                part.Dispose();
                if (group.HasCaptionButton)
                {
                    RibbonPageGroup owner = group;
                    ToolStripButton more = new ToolStripButton("\u2026") { ToolTipText = owner.Text };
                    more.Click += delegate { owner.RaiseCaptionButtonClick(); };
                    strip.Items.Add(more);
                }
            }
            strip.ResumeLayout(true);
        }
    }
}
