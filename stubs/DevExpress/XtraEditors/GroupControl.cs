// Stand-in for the DevExpress WinForms suite (not served by any registry): GroupControl.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A panel with a caption bar showing its Text; child controls are laid out below the caption.</summary>
    public class GroupControl : PanelControl
    {
        readonly AppearanceObject appearanceCaption = new AppearanceObject();
        bool showCaption = true;
        /// <summary>
        /// This stays Locations.Default in this stub, which has no CaptionLocation property, so the
        /// caption is always drawn across the top; DevExpress lets CaptionLocation put it on any
        /// side.
        /// </summary>
        Locations captionLocation = Locations.Default;

        public GroupControl()
        {
            appearanceCaption.Changed += (s, e) => { PerformLayout(); Invalidate(); };
            SetStyle(ControlStyles.ResizeRedraw, true);
        }

        public AppearanceObject AppearanceCaption => appearanceCaption;
        public new bool ShowCaption { get => showCaption; set { showCaption = value; PerformLayout(); Invalidate(); } }
        public Image CaptionImage { get; set; }
        /// <summary>
        /// These buttons are kept but never drawn in this stub, unlike DevExpress, which shows them
        /// in the caption bar.
        /// </summary>
        public DevExpress.XtraEditors.ButtonsPanelControl.ButtonCollection CustomHeaderButtons { get; } = new DevExpress.XtraEditors.ButtonsPanelControl.ButtonCollection();
        public DefaultBoolean AllowHtmlText { get; set; }

        int CaptionHeight => showCaption ? appearanceCaption.GetFont(Font).Height + 8 : 0;

        public override Rectangle DisplayRectangle
        {
            get
            {
                var r = base.DisplayRectangle;
                int h = CaptionHeight;
                if (captionLocation == Locations.Bottom) return new Rectangle(r.X, r.Y, r.Width, Math.Max(0, r.Height - h));
                if (captionLocation == Locations.Left) return new Rectangle(r.X + h, r.Y, Math.Max(0, r.Width - h), r.Height);
                if (captionLocation == Locations.Right) return new Rectangle(r.X, r.Y, Math.Max(0, r.Width - h), r.Height);
                return new Rectangle(r.X, r.Y + h, r.Width, Math.Max(0, r.Height - h));
            }
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!showCaption) return;
            int h = CaptionHeight;
            var c = ClientRectangle;
            var r = captionLocation == Locations.Bottom ? new Rectangle(0, c.Height - h, c.Width, h)
                : captionLocation == Locations.Left ? new Rectangle(0, 0, h, c.Height)
                : captionLocation == Locations.Right ? new Rectangle(c.Width - h, 0, h, c.Height)
                : new Rectangle(0, 0, c.Width, h);
            var back = appearanceCaption.Options.UseBackColor && !appearanceCaption.BackColor.IsEmpty ? appearanceCaption.BackColor : SystemColors.ControlDark;
            using (var b = new SolidBrush(back)) e.Graphics.FillRectangle(b, r);
            var fore = appearanceCaption.Options.UseForeColor && !appearanceCaption.ForeColor.IsEmpty ? appearanceCaption.ForeColor : SystemColors.ControlLightLight;
            int x = 4;
            if (CaptionImage != null) { e.Graphics.DrawImage(CaptionImage, r.X + 4, r.Y + (r.Height - Math.Min(r.Height, CaptionImage.Height)) / 2); x += CaptionImage.Width + 4; }
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis;
            var ha = appearanceCaption.TextOptions.HAlignment;
            flags |= ha == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : ha == HorzAlignment.Far ? TextFormatFlags.Right : TextFormatFlags.Left;
            // The caption is always drawn as plain text with any markup stripped, whatever
            // AllowHtmlText says, unlike DevExpress, which renders the HTML tags when it is
            // enabled.
            TextRenderer.DrawText(e.Graphics, HtmlText.ToPlain(Text), appearanceCaption.GetFont(Font), new Rectangle(r.X + x, r.Y, r.Width - x - 4, r.Height), fore, flags);
        }
    }
}
