// Stand-in for the DevExpress WinForms suite (not served by any registry): SeparatorControl.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A line across the control (horizontal or vertical).</summary>
    public class SeparatorControl : Control, System.ComponentModel.ISupportInitialize
    {
        Color lineColor = Color.Empty; Orientation lineOrientation; int lineThickness = 1;

        public SeparatorControl() { SetStyle(ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer, true); BackColor = Color.Transparent; }

        public Color LineColor { get => lineColor; set { lineColor = value; Invalidate(); } }
        public Orientation LineOrientation { get => lineOrientation; set { lineOrientation = value; Invalidate(); } }
        public int LineThickness { get => lineThickness; set { lineThickness = value; Invalidate(); } }
        public bool AutoSizeMode { get; set; }
        public DefaultBoolean AllowHtmlText { get; set; }
        protected override Size DefaultSize => new Size(75, 23);
        public void BeginInit() { }
        public void EndInit() { }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var pen = new Pen(lineColor.IsEmpty ? SystemColors.ControlDark : lineColor, lineThickness))
            {
                if (lineOrientation == Orientation.Horizontal) e.Graphics.DrawLine(pen, Padding.Left, Height / 2, Width - Padding.Right, Height / 2);
                else e.Graphics.DrawLine(pen, Width / 2, Padding.Top, Width / 2, Height - Padding.Bottom);
            }
        }
    }
}
