// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipItem.
using System.Drawing;

namespace DevExpress.Utils
{
    public class ToolTipItem : BaseToolTipItem
    {
        public ToolTipItem() { }
        public string Text { get; set; } = "";
        public Image Image { get; set; }
        public object Icon { get; set; }
        public bool AllowHtmlText { get; set; }
        public DefaultBoolean AllowHtmlTextDefault { get; set; }
        public ToolTipItemImageOptions ImageOptions { get; } = new ToolTipItemImageOptions();
        internal override string PlainText => Text;
    }
}
