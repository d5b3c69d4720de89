// Stand-in for the DevExpress WinForms suite (not served by any registry): LabelImageOptions.
using System.Drawing;

namespace DevExpress.XtraEditors
{
    public class LabelImageOptions
    {
        public Image Image { get; set; }
        public object Images { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        public ContentAlignment Alignment { get; set; } = ContentAlignment.MiddleCenter;
    }
}
