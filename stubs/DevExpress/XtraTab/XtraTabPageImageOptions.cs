// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraTabPageImageOptions.
using System.Drawing;

namespace DevExpress.XtraTab
{
    public class XtraTabPageImageOptions
    {
        public Image Image { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
    }
}
