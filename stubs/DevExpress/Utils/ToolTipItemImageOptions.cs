// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipItemImageOptions.
using System.Drawing;

namespace DevExpress.Utils
{
    public class ToolTipItemImageOptions
    {
        public Image Image { get; set; }
        public object Images { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
    }
}
