// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraTabPage.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    /// <summary>A tab page: a real TabPage. Hiding it (PageVisible) takes it out of the real TabControl but keeps it in TabPages.</summary>
    public class XtraTabPage : TabPage, IXtraTabPage
    {
        bool pageVisible = true, pageEnabled = true;
        readonly PageAppearance appearance = new PageAppearance();
        readonly ControlToolTips tips;
        Image image;

        public XtraTabPage()
        {
            tips = new ControlToolTips(this);
            appearance.PageClient.Changed += (s, e) =>
            {
                var a = appearance.PageClient;
                if (a.Options.UseBackColor && !a.BackColor.IsEmpty) { BackColor = a.BackColor; UseVisualStyleBackColor = false; }
                if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) ForeColor = a.ForeColor;
                if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
            };
            UseVisualStyleBackColor = true;
        }

        public XtraTabPage(string text) : this() { Text = text; }

        internal XtraTabControl Owner { get; set; }
        public XtraTabControl TabControl => Owner;
        public PageAppearance Appearance => appearance;

        public bool PageVisible { get => pageVisible; set { if (pageVisible == value) return; pageVisible = value; Owner?.SyncPages(); } }
        public bool PageEnabled { get => pageEnabled; set { pageEnabled = value; Enabled = value; } }
        public DefaultBoolean ShowCloseButton { get; set; }
        public int TabPageWidth { get; set; }
        public new string Tooltip { get => tips.Text; set => tips.Text = value; }
        public SuperToolTip SuperTip { get => tips.SuperTip; set => tips.SuperTip = value; }
        public XtraTabPageImageOptions ImageOptions { get; } = new XtraTabPageImageOptions();
        public bool AllowTouchScroll { get; set; }

        /// <summary>The header image; shown through the tab control's image list.</summary>
        public Image Image { get => image; set { image = value; Owner?.SyncImages(); } }
        public new int ImageIndex { get => base.ImageIndex; set => base.ImageIndex = value; }
    }
}
