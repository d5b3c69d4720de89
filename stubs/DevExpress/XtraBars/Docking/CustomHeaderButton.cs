// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.CustomHeaderButton, a button of a dock
// panel's caption (caption, image and style remembered).
using DevExpress.XtraBars.Docking2010;

namespace DevExpress.XtraBars.Docking
{
    public class CustomHeaderButton : IButton
    {
        /// <summary>
        /// This stub drops the superTip, useCaption, useImage and appearance arguments, which the
        /// DevExpress button keeps as settings of those names.
        /// </summary>
        public CustomHeaderButton(string caption, bool isChecked, CustomHeaderButtonImageOptions imageOptions, ButtonStyle style,
            string toolTip, int width, bool enabled, object superTip, bool visible, bool useCaption, bool useImage,
            object appearance, object tag, int visibleIndex)
        {
            Caption = caption;
            Checked = isChecked;
            ImageOptions = imageOptions;
            Style = style;
            ToolTip = toolTip;
            Width = width;
            Enabled = enabled;
            Visible = visible;
            Tag = tag;
            VisibleIndex = visibleIndex;
        }

        public string Caption { get; set; }
        public bool Checked { get; set; }
        public CustomHeaderButtonImageOptions ImageOptions { get; private set; }
        public ButtonStyle Style { get; set; }
        public string ToolTip { get; set; }
        public int Width { get; set; }
        public bool Enabled { get; set; }
        public bool Visible { get; set; }
        public object Tag { get; set; }
        public int VisibleIndex { get; set; }
    }
}
