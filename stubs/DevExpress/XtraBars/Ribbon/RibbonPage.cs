// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPage, a ribbon tab showing its visible
// groups side by side, as a ribbon does: each group's items top to bottom in columns over the group's caption; the
// groups the tab is too narrow for collapse, from the last one on, each into a button with the group's caption whose
// drop-down shows the group's items.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPage : TabPage
    {
        private readonly List<RibbonPageGroup> groups = new List<RibbonPageGroup>();
        private readonly List<GroupPanel> panels = new List<GroupPanel>();
        private bool arranging;

        public RibbonControl Ribbon { get; internal set; }

        public RibbonPageGroupCollection Groups
        {
            get { return new RibbonPageGroupCollection(groups, this); }
        }

        // Makes a panel for each visible group.
        internal void Build()
        {
            SuspendLayout();
            foreach (GroupPanel panel in panels)
            {
                Controls.Remove(panel);
                panel.Dispose();
            }
            panels.Clear();
            foreach (RibbonPageGroup group in groups)
            {
                if (!group.Visible) continue;
                GroupPanel panel = new GroupPanel(group);
                // An item shown or hidden changes the group's width.
                panel.Items.LayoutCompleted += delegate { Arrange(); };
                panels.Add(panel);
                Controls.Add(panel);
            }
            ResumeLayout(false);
            Arrange();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Arrange();
        }

        // Puts the groups side by side; from the last one on, those the tab has no room for are collapsed.
        private void Arrange()
        {
            if (arranging || ClientSize.Width == 0) return;
            arranging = true;
            try
            {
                int height = ClientSize.Height;
                int[] widths = new int[panels.Count];
                int total = 0;
                for (int i = 0; i < panels.Count; i++)
                {
                    widths[i] = panels[i].FullWidth(height);
                    total += widths[i];
                }
                for (int i = panels.Count - 1; i >= 0; i--)
                {
                    panels[i].Collapse(total > ClientSize.Width);
                    if (panels[i].IsCollapsed)
                    {
                        total -= widths[i] - panels[i].CollapsedWidth();
                        widths[i] = panels[i].CollapsedWidth();
                    }
                }
                int x = 0;
                for (int i = 0; i < panels.Count; i++)
                {
                    panels[i].SetBounds(x, 0, widths[i], height);
                    x += widths[i];
                }
            }
            finally
            {
                arranging = false;
            }
        }

        // One group on the tab: its items over its caption, or, collapsed, a drop-down button with its items.
        private sealed class GroupPanel : Panel
        {
            public readonly ToolStrip Items = new ToolStrip { Dock = DockStyle.Fill, AutoSize = false, GripStyle = ToolStripGripStyle.Hidden, LayoutStyle = ToolStripLayoutStyle.Flow, CanOverflow = false };
            private readonly ToolStrip collapsed = new ToolStrip { Dock = DockStyle.Fill, AutoSize = false, GripStyle = ToolStripGripStyle.Hidden, Visible = false };
            private readonly ToolStripDropDownButton button;
            private readonly Label caption = new Label { Dock = DockStyle.Bottom, Height = 16, TextAlign = ContentAlignment.MiddleCenter };
            private readonly RibbonPageGroup group;

            public GroupPanel(RibbonPageGroup group)
            {
                this.group = group;
                Padding = new Padding(0, 0, 2, 0);
                // A ribbon's items are in the controls' font (a tool strip's own is larger).
                Items.Font = collapsed.Font = Control.DefaultFont;
                ((FlowLayoutSettings)Items.LayoutSettings).FlowDirection = FlowDirection.TopDown;
                BarUI.Fill(Items.Items, group.ItemLinks, BarPlace.Toolbar);
                if (group.HasCaptionButton)
                {
                    ToolStripButton more = new ToolStripButton("\u2026") { ToolTipText = group.Text };
                    more.Click += delegate { group.RaiseCaptionButtonClick(); };
                    Items.Items.Add(more);
                }
                caption.Text = group.Text;
                button = new ToolStripDropDownButton(group.Text);
                collapsed.Items.Add(button);
                Controls.Add(Items);
                Controls.Add(collapsed);
                Controls.Add(caption);
            }

            public bool IsCollapsed
            {
                get { return collapsed.Visible; }
            }

            // The width of the items laid out top to bottom, a new column where the next item does not fit in the height.
            public int FullWidth(int height)
            {
                int bottom = height - caption.Height - Items.Padding.Bottom;
                int width = 0, column = 0, y = Items.Padding.Top;
                foreach (ToolStripItem item in Items.Items)
                {
                    if (!item.Available) continue;
                    Size size = item.AutoSize ? item.GetPreferredSize(Size.Empty) : item.Size;
                    if (y > Items.Padding.Top && y + size.Height + item.Margin.Vertical > bottom)
                    {
                        width += column;
                        column = 0;
                        y = Items.Padding.Top;
                    }
                    y += size.Height + item.Margin.Vertical;
                    column = Math.Max(column, size.Width + item.Margin.Horizontal);
                }
                return Items.Padding.Horizontal + width + column + 4;
            }

            public int CollapsedWidth()
            {
                return button.GetPreferredSize(Size.Empty).Width + button.Margin.Horizontal + collapsed.Padding.Horizontal + 4;
            }

            public void Collapse(bool value)
            {
                if (value && button.DropDownItems.Count == 0) BarUI.Fill(button.DropDownItems, group.ItemLinks, BarPlace.Menu);
                collapsed.Visible = value;
                Items.Visible = !value;
                caption.Visible = !value;
            }

            // A line between groups.
            protected override void OnPaint(PaintEventArgs e)
            {
                base.OnPaint(e);
                e.Graphics.DrawLine(SystemPens.ControlDark, Width - 1, 4, Width - 1, Height - 4);
            }

            protected override void Dispose(bool disposing)
            {
                if (disposing)
                {
                    BarUI.Clear(Items.Items);
                    BarUI.Clear(button.DropDownItems);
                }
                base.Dispose(disposing);
            }
        }
    }
}
