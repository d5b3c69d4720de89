// Stand-in for the DevExpress WinForms suite (not served by any registry): LabelControl.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>A label: a real Label whose font, colours, alignment and image come from Appearance. With AllowHtmlString
    /// the markup tags are left out of the text shown.</summary>
    public class LabelControl : Label
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        readonly ControlToolTips tips;
        LabelAutoSizeMode autoSizeMode;
        bool allowHtmlString;
        string rawText = "";

        public LabelControl()
        {
            lookAndFeel = new UserLookAndFeel(this);
            tips = new ControlToolTips(this);
            appearance.Changed += (s, e) => ApplyAppearance();
            AutoSize = true;
            BackColor = Color.Transparent;
        }

        public AppearanceObject Appearance => appearance;
        /// <summary>
        /// AppearanceDisabled, AppearanceHovered and AppearancePressed are only stored;
        /// ApplyAppearance reads only Appearance. In DevExpress, these apply in the disabled,
        /// hovered and pressed states.
        /// </summary>
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        /// <summary>
        /// LookAndFeel is held here, but nothing in this stub paints with it. In DevExpress, the
        /// skin chosen through LookAndFeel draws the label.
        /// </summary>
        public UserLookAndFeel LookAndFeel => lookAndFeel;

        public LabelAutoSizeMode AutoSizeMode
        {
            get => autoSizeMode;
            set { autoSizeMode = value; AutoSize = value != LabelAutoSizeMode.None && value != LabelAutoSizeMode.Vertical; ApplyAppearance(); }
        }

        public bool AllowHtmlString { get => allowHtmlString; set { allowHtmlString = value; Invalidate(); if (AutoSize) Size = GetPreferredSize(Size.Empty); } }
        public new BorderStyles BorderStyle
        {
            get => base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyles.NoBorder : BorderStyles.Simple;
            set => base.BorderStyle = value == BorderStyles.Default || value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
        }
        /// <summary>
        /// LineVisible and the line settings below are only stored, and OnPaint draws no line. In
        /// DevExpress, LineVisible shows a line beside or through the text.
        /// </summary>
        public bool LineVisible { get; set; }
        public LineLocation LineLocation { get; set; }
        public LabelLineOrientation LineOrientation { get; set; }
        public DashStyle LineStyle { get; set; }
        public LabelImageOptions ImageOptions { get; } = new LabelImageOptions();
        public ImageAlignToText ImageAlignToText { get; set; }

        public string ToolTip { get => tips.Text; set => tips.Text = value; }
        public string ToolTipTitle { get => tips.Title; set => tips.Title = value; }
        public ToolTipIconType ToolTipIconType { get; set; }
        public SuperToolTip SuperTip { get => tips.SuperTip; set => tips.SuperTip = value; }
        public ToolTipController ToolTipController { get => tips.Controller; set => tips.Controller = value; }
        public DefaultBoolean AllowHtmlTextInToolTip { get; set; }

        public event HyperlinkClickEventHandler HyperlinkClick;

        public override string Text
        {
            get => rawText;
            set { rawText = value ?? ""; base.Text = rawText; }
        }

        /// <summary>The text shown: with AllowHtmlString the markup tags are left out.</summary>
        string Shown => allowHtmlString ? HtmlText.ToPlain(rawText) : rawText;

        public override Size GetPreferredSize(Size proposedSize)
        {
            if (!allowHtmlString) return base.GetPreferredSize(proposedSize);
            var s = TextRenderer.MeasureText(Shown, Font);
            return new Size(s.Width + Padding.Horizontal, s.Height + Padding.Vertical);
        }

        /// <summary>
        /// With AllowHtmlString, this stub draws the text with the tags removed and no formatting.
        /// In DevExpress, the tags set bold, colour, size and other formatting.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            if (!allowHtmlString) { base.OnPaint(e); return; }
            var r = ClientRectangle;
            r = new Rectangle(r.X + Padding.Left, r.Y + Padding.Top, r.Width - Padding.Horizontal, r.Height - Padding.Vertical);
            if (Image != null) e.Graphics.DrawImage(Image, r.X, r.Y + (r.Height - Image.Height) / 2);
            var flags = TextFormatFlags.NoPrefix | (AutoEllipsis ? TextFormatFlags.EndEllipsis : 0) | (AutoSize ? 0 : TextFormatFlags.WordBreak);
            var a = TextAlign;
            flags |= a == ContentAlignment.TopCenter || a == ContentAlignment.MiddleCenter || a == ContentAlignment.BottomCenter ? TextFormatFlags.HorizontalCenter
                : a == ContentAlignment.TopRight || a == ContentAlignment.MiddleRight || a == ContentAlignment.BottomRight ? TextFormatFlags.Right : TextFormatFlags.Left;
            flags |= a == ContentAlignment.TopLeft || a == ContentAlignment.TopCenter || a == ContentAlignment.TopRight ? TextFormatFlags.Top
                : a == ContentAlignment.BottomLeft || a == ContentAlignment.BottomCenter || a == ContentAlignment.BottomRight ? TextFormatFlags.Bottom : TextFormatFlags.VerticalCenter;
            TextRenderer.DrawText(e.Graphics, Shown, Font, r, Enabled ? ForeColor : SystemColors.GrayText, flags);
        }

        void ApplyAppearance()
        {
            var a = appearance;
            if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) ForeColor = a.ForeColor;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) BackColor = a.BackColor;
            TextAlign = a.TextOptions.ToContentAlignment(HorzAlignment.Near, autoSizeMode == LabelAutoSizeMode.Vertical ? VertAlignment.Top : VertAlignment.Center);
            if (a.Image != null) { Image = a.Image; ImageAlign = a.ImageAlign; }
            AutoEllipsis = a.TextOptions.Trimming == Trimming.EllipsisCharacter || a.TextOptions.Trimming == Trimming.EllipsisWord;
            if (autoSizeMode == LabelAutoSizeMode.Vertical) FitHeight();
        }

        void FitHeight()
        {
            if (Width <= 0) return;
            var size = TextRenderer.MeasureText(Shown, Font, new Size(Width - Padding.Horizontal, int.MaxValue), TextFormatFlags.WordBreak);
            Height = size.Height + Padding.Vertical;
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); if (autoSizeMode == LabelAutoSizeMode.Vertical) FitHeight(); }
        protected override void OnResize(EventArgs e) { base.OnResize(e); if (autoSizeMode == LabelAutoSizeMode.Vertical && !AutoSize) FitHeight(); }

        /// <summary>
        /// HyperlinkClick is raised for the first href in the text on a click anywhere on the
        /// label. In DevExpress, it is raised only when the click lands on a link.
        /// </summary>
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            if (allowHtmlString && HyperlinkClick != null)
            {
                var m = System.Text.RegularExpressions.Regex.Match(rawText, @"<href\s*=\s*([^>]*)>(.*?)</href>", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                if (m.Success) HyperlinkClick(this, new HyperlinkClickEventArgs { Link = m.Groups[1].Value.Trim('"', '\''), Text = m.Groups[2].Value });
            }
        }
    }
}
