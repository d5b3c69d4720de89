// Stand-in for the DevExpress WinForms suite (not served by any registry): DropDownButton.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Menu;

namespace DevExpress.XtraEditors
{
    /// <summary>A button with a drop-down arrow: clicking the arrow part (or the whole button when it has no Click
    /// handler) shows DropDownControl under it.</summary>
    public class DropDownButton : SimpleButton
    {
        const int ArrowWidth = 16;
        bool hasClickHandlers;

        public IDXDropDownControl DropDownControl { get; set; }
        public IDXMenuManager MenuManager { get; set; }
        public DropDownArrowStyle DropDownArrowStyle { get; set; }
        public bool ActAsDropDown { get; set; }
        public bool ShowArrowButton { get; set; } = true;

        public new event EventHandler Click { add { base.Click += value; hasClickHandlers = true; } remove => base.Click -= value; }

        bool ArrowShown => DropDownArrowStyle != DropDownArrowStyle.Hide && ShowArrowButton;

        protected override void OnClick(EventArgs e)
        {
            var p = PointToClient(MousePosition);
            if (DropDownControl != null && (ActAsDropDown || !hasClickHandlers || (ArrowShown && p.X >= Width - ArrowWidth && ClientRectangle.Contains(p))))
            {
                DropDownControl.Show(MenuManager, this, new Point(0, Height));
                return;
            }
            base.OnClick(e);
        }

        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);
            if (!ArrowShown) return;
            int cx = Width - ArrowWidth / 2 - 2, cy = Height / 2;
            var pts = new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 2) };
            using (var b = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText)) pe.Graphics.FillPolygon(b, pts);
        }
    }
}
