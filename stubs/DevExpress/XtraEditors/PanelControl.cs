// Stand-in for the DevExpress WinForms suite (not served by any registry): PanelControl.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>A panel: a real Panel with a border style and Appearance (back colour, font) applied.</summary>
    public class PanelControl : Panel, ISupportInitialize
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        BorderStyles borderStyle;
        readonly ControlToolTips tips;
        Image contentImage;
        ContentAlignment contentImageAlignment = ContentAlignment.MiddleCenter;

        public PanelControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            tips = new ControlToolTips(this);
            appearance.Changed += (s, e) => ApplyAppearance();
            base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public AppearanceObject Appearance => appearance;
        /// <summary>
        /// LookAndFeel is held here, but nothing in this stub paints with it. In DevExpress, the
        /// skin chosen through LookAndFeel draws the panel's border and background.
        /// </summary>
        public UserLookAndFeel LookAndFeel => lookAndFeel;

        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set
            {
                borderStyle = value;
                base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None
                    : value == BorderStyles.Style3D ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }

        public Image ContentImage { get => contentImage; set { contentImage = value; Invalidate(); } }
        public ContentAlignment ContentImageAlignment { get => contentImageAlignment; set { contentImageAlignment = value; Invalidate(); } }
        public bool ShowCaption { get; set; }
        public bool AllowTouchScroll { get; set; }
        public ToolTipController ToolTipController { get => tips.Controller; set => tips.Controller = value; }
        public bool FireScrollEventOnMouseWheel { get; set; }
        public int ScrollBarSmallChange { get => VerticalScroll.SmallChange; set { VerticalScroll.SmallChange = value; HorizontalScroll.SmallChange = value; } }

        protected virtual void ApplyAppearance()
        {
            var a = appearance;
            if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) ForeColor = a.ForeColor;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) BackColor = a.BackColor;
            Invalidate();
        }

        /// <summary>
        /// OnPaint adds only the content image over the plain Panel background; no skin is drawn
        /// here, unlike DevExpress.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (contentImage == null) return;
            var r = ClientRectangle; var s = contentImage.Size;
            int x = r.X, y = r.Y;
            var a = contentImageAlignment;
            if (a == ContentAlignment.TopCenter || a == ContentAlignment.MiddleCenter || a == ContentAlignment.BottomCenter) x = r.X + (r.Width - s.Width) / 2;
            if (a == ContentAlignment.TopRight || a == ContentAlignment.MiddleRight || a == ContentAlignment.BottomRight) x = r.Right - s.Width;
            if (a == ContentAlignment.MiddleLeft || a == ContentAlignment.MiddleCenter || a == ContentAlignment.MiddleRight) y = r.Y + (r.Height - s.Height) / 2;
            if (a == ContentAlignment.BottomLeft || a == ContentAlignment.BottomCenter || a == ContentAlignment.BottomRight) y = r.Bottom - s.Height;
            e.Graphics.DrawImage(contentImage, x, y, s.Width, s.Height);
        }

        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }
}
