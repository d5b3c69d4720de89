// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanel, a panel docked along a form edge
// with a caption bar (its Text and a close button). Visibility shows or hides it; closing it from its caption hides it
// and raises ClosedPanel.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars.Docking2010;

namespace DevExpress.XtraBars.Docking
{
    public class DockPanel : Panel
    {
        private readonly Panel caption = new Panel();
        private readonly Label captionText = new Label();
        private readonly Button closeButton = new Button();
        private readonly DockPanelOptions options;
        private readonly List<IButton> customHeaderButtons = new List<IButton>();
        private readonly DockPanelImageOptions imageOptions = new DockPanelImageOptions();
        private DockVisibility visibility = DockVisibility.Visible;
        private DockingStyle dock = DockingStyle.Float;
        private DevExpress.Utils.AppearanceObject appearance;

        public DockPanel()
        {
            options = new DockPanelOptions(this);
            caption.Dock = System.Windows.Forms.DockStyle.Top;
            caption.Height = 22;
            captionText.Dock = System.Windows.Forms.DockStyle.Fill;
            captionText.TextAlign = ContentAlignment.MiddleLeft;
            closeButton.Dock = System.Windows.Forms.DockStyle.Right;
            closeButton.Width = 22;
            closeButton.Text = "x";
            closeButton.FlatStyle = FlatStyle.Flat;
            closeButton.Click += delegate { Close(); };
            caption.Controls.Add(captionText);
            caption.Controls.Add(closeButton);
            Controls.Add(caption);
        }

        public event DockPanelEventHandler ClosedPanel;
        public event EventHandler<DockPanelCancelEventArgs> ClosingPanel;
        public event EventHandler<VisibilityChangedEventArgs> VisibilityChanged;

        public Guid ID { get; set; }
        public Size OriginalSize { get; set; }
        public TabsPosition TabsPosition { get; set; }
        public bool FloatVertical { get; set; }
        public int SavedIndex { get; set; }
        public DockingStyle SavedDock { get; set; }

        // The panel's look; its background colour shows.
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

        // The control inside the panel that has the focus, or null.
        public Control ActiveControl
        {
            get
            {
                Control current = this;
                while (current != null)
                {
                    Control next = null;
                    foreach (Control child in current.Controls)
                    {
                        if (child.ContainsFocus && child != caption) { next = child; break; }
                    }
                    if (next == null) break;
                    current = next;
                }
                return current == this ? null : current;
            }
        }

        public DockPanelOptions Options
        {
            get { return options; }
        }

        public DockPanelImageOptions ImageOptions
        {
            // The image is kept but not drawn in the caption, where DevExpress shows it.
            get { return imageOptions; }
        }

        public CustomHeaderButtonCollection CustomHeaderButtons
        {
            // Buttons added here are kept but never drawn, unlike DevExpress, which shows custom
            // header buttons in the panel's caption.
            get { return new CustomHeaderButtonCollection(customHeaderButtons); }
        }

        public override string Text
        {
            get { return base.Text; }
            set
            {
                base.Text = value;
                captionText.Text = value;
            }
        }

        public new DockingStyle Dock
        {
            get { return dock; }
            set
            {
                dock = value;
                switch (value)
                {
                    case DockingStyle.Top: base.Dock = System.Windows.Forms.DockStyle.Top; break;
                    case DockingStyle.Bottom: base.Dock = System.Windows.Forms.DockStyle.Bottom; break;
                    case DockingStyle.Left: base.Dock = System.Windows.Forms.DockStyle.Left; break;
                    case DockingStyle.Right: base.Dock = System.Windows.Forms.DockStyle.Right; break;
                    case DockingStyle.Fill: base.Dock = System.Windows.Forms.DockStyle.Fill; break;
                    // Float gives DockStyle.None, so the panel stays in its parent; in DevExpress
                    // a floating panel moves into a floating window of its own.
                    default: base.Dock = System.Windows.Forms.DockStyle.None; break;
                }
            }
        }

        public DockVisibility Visibility
        {
            get { return visibility; }
            set
            {
                bool changed = visibility != value;
                visibility = value;
                // AutoHide leaves the panel visible here; in DevExpress an auto-hidden panel
                // collapses to a tab at its edge and slides out on demand.
                Visible = value != DockVisibility.Hidden;
                if (changed) VisibilityChanged?.Invoke(this, new VisibilityChangedEventArgs(this, value));
            }
        }

        // Auto-hidden panels slide back to their edge; here that means they are hidden from view.
        public void HideSliding()
        {
            if (visibility == DockVisibility.AutoHide) Visible = false;
        }

        public void HideImmediately()
        {
            HideSliding();
        }

        // Closes the panel as its caption's close button does.
        public void Close()
        {
            var closing = new DockPanelCancelEventArgs(this);
            ClosingPanel?.Invoke(this, closing);
            if (closing.Cancel) return;
            Visibility = DockVisibility.Hidden;
            ClosedPanel?.Invoke(this, new DockPanelEventArgs(this));
        }

        internal void UpdateCaption()
        {
            closeButton.Visible = options.ShowCloseButton;
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // The caption stays docked outermost, above the client area.
            if (e.Control != caption && Controls.Contains(caption)) Controls.SetChildIndex(caption, Controls.Count - 1);
        }
    }
}
