// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarButtonItem, a button shown as a menu item or a
// toolbar button; check-style buttons keep a pressed state, drop-down buttons open their popup menu or control.
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarButtonItem : BarBaseButtonItem
    {
        private BarButtonStyle buttonStyle = BarButtonStyle.Default;

        public BarButtonItem()
        {
        }

        public BarButtonItem(BarManager manager, string caption)
        {
            Caption = caption;
            Manager = manager;
        }

        public BarButtonItem(BarManager manager, string caption, int imageIndex) : this(manager, caption)
        {
            ImageIndex = imageIndex;
        }

        public BarButtonStyle ButtonStyle
        {
            get { return buttonStyle; }
            set { buttonStyle = value; UpdateUI(); }
        }

        public object DropDownControl { get; set; }
        public bool ActAsDropDown { get; set; }

        internal override bool Checkable
        {
            get { return buttonStyle == BarButtonStyle.Check || buttonStyle == BarButtonStyle.CheckDropDown; }
        }

        private bool HasDropDown
        {
            get { return (buttonStyle == BarButtonStyle.DropDown || buttonStyle == BarButtonStyle.CheckDropDown) && DropDownControl != null; }
        }

        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            if (!HasDropDown) return base.CreateEntry(link, place);
            ToolStripDropDownItem entry;
            if (place == BarPlace.Menu || place == BarPlace.MainMenu) entry = new ToolStripMenuItem();
            else if (ActAsDropDown) entry = new ToolStripDropDownButton();
            else entry = new SplitEntry();
            ToolStripSplitButton split = entry as ToolStripSplitButton;
            if (split != null) split.ButtonClick += delegate { OnClick(link); };
            else if (!ActAsDropDown) entry.Click += delegate { if (!entry.HasDropDownItems) OnClick(link); };
            PopupMenu.Attach(entry, DropDownControl);
            return entry;
        }

        // A split button whose arrow opens its menu where the button stands: Mono looks for the arrow in the strip's top
        // row only, so in a bar's overflow (its buttons in rows) a click on the arrow opened nothing and closed the overflow.
        private class SplitEntry : ToolStripSplitButton
        {
            protected override void OnMouseDown(MouseEventArgs e)
            {
                if (e.X < Bounds.Right - DropDownButtonWidth || DropDownButtonBounds.Contains(e.Location)) base.OnMouseDown(e);
                else if (DropDown.Visible) HideDropDown();
                else ShowDropDown();
            }
        }
    }
}
