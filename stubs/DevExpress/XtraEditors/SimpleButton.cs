// Stand-in for the DevExpress WinForms suite (not served by any registry): SimpleButton.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>A push button: a real Button with Appearance and ImageOptions applied.</summary>
    public class SimpleButton : Button
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        readonly ControlToolTips tips;
        readonly SimpleButtonImageOptions imageOptions = new SimpleButtonImageOptions();
        bool allowFocus = true;

        public SimpleButton()
        {
            lookAndFeel = new UserLookAndFeel(this);
            tips = new ControlToolTips(this);
            appearance.Changed += (s, e) => ApplyAppearance();
            imageOptions.Changed = ApplyImage;
            UseVisualStyleBackColor = true;
        }

        public AppearanceObject Appearance => appearance;
        /// <summary>
        /// AppearanceDisabled, AppearanceHovered and AppearancePressed are only stored in this stub
        /// and never applied, unlike DevExpress, which draws the button with them when it is
        /// disabled, hovered or pressed.
        /// </summary>
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public SimpleButtonImageOptions ImageOptions => imageOptions;
        public BorderStyles ButtonStyle { get; set; }
        /// <summary>NoBorder draws the button flat without a frame.</summary>
        public BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; FlatStyle = value == BorderStyles.NoBorder ? FlatStyle.Flat : FlatStyle.Standard; if (value == BorderStyles.NoBorder) FlatAppearance.BorderSize = 0; }
        }
        BorderStyles borderStyle;
        /// <summary>Where the image sits (older setting; Near = left, Far = right, Center = behind the text).</summary>
        public HorzAlignment ImageAlignment
        {
            get => imageOptions.Location == ImageLocation.MiddleRight ? HorzAlignment.Far : imageOptions.Location == ImageLocation.MiddleCenter ? HorzAlignment.Center : HorzAlignment.Near;
            set => imageOptions.Location = value == HorzAlignment.Far ? ImageLocation.MiddleRight : value == HorzAlignment.Center ? ImageLocation.MiddleCenter : ImageLocation.MiddleLeft;
        }
        /// <summary>
        /// PaintStyle, AllowHtmlDraw, AllowGlyphSkinning and the ButtonStyle above are only stored
        /// in this stub and change nothing drawn, unlike DevExpress, where they change the button's
        /// border, caption markup and image tint.
        /// </summary>
        public PaintStyles PaintStyle { get; set; }
        public DefaultBoolean AllowHtmlDraw { get; set; }
        public DefaultBoolean AllowGlyphSkinning { get; set; }
        public bool AllowFocus { get => allowFocus; set { allowFocus = value; SetStyle(ControlStyles.Selectable, value); TabStop = value; } }

        public new Image Image { get => imageOptions.Image; set => imageOptions.Image = value; }
        public new object ImageList { get => imageOptions.ImageList; set => imageOptions.ImageList = value; }
        public new int ImageIndex { get => imageOptions.ImageIndex; set => imageOptions.ImageIndex = value; }
        public ImageLocation ImageLocation { get => imageOptions.Location; set => imageOptions.Location = value; }

        public string ToolTip { get => tips.Text; set => tips.Text = value; }
        public string ToolTipTitle { get => tips.Title; set => tips.Title = value; }
        public ToolTipIconType ToolTipIconType { get; set; }
        public SuperToolTip SuperTip { get => tips.SuperTip; set => tips.SuperTip = value; }
        public ToolTipController ToolTipController { get => tips.Controller; set => tips.Controller = value; }
        public DefaultBoolean AllowHtmlTextInToolTip { get; set; }

        void ApplyAppearance()
        {
            var a = appearance;
            if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) ForeColor = a.ForeColor;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) { BackColor = a.BackColor; UseVisualStyleBackColor = false; }
            TextAlign = a.TextOptions.ToContentAlignment(HorzAlignment.Center, VertAlignment.Center);
            if (a.Image != null && imageOptions.Image == null) imageOptions.Image = a.Image;
        }

        void ApplyImage()
        {
            base.Image = imageOptions.Resolved;
            switch (imageOptions.Location)
            {
                case ImageLocation.MiddleCenter: ImageAlign = ContentAlignment.MiddleCenter; TextImageRelation = TextImageRelation.Overlay; break;
                case ImageLocation.MiddleRight: ImageAlign = ContentAlignment.MiddleRight; TextImageRelation = TextImageRelation.TextBeforeImage; break;
                case ImageLocation.TopCenter: ImageAlign = ContentAlignment.TopCenter; TextImageRelation = TextImageRelation.ImageAboveText; break;
                case ImageLocation.BottomCenter: ImageAlign = ContentAlignment.BottomCenter; TextImageRelation = TextImageRelation.TextAboveImage; break;
                default: ImageAlign = ContentAlignment.MiddleLeft; TextImageRelation = base.Image != null && Text.Length > 0 ? TextImageRelation.ImageBeforeText : TextImageRelation.Overlay; break;
            }
        }
    }
}
