// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockPanelImageOptions (remembered).
using System.Drawing;

namespace DevExpress.XtraBars.Docking
{
    public class DockPanelImageOptions
    {
        public Image Image { get; set; }
        public Size SvgImageSize { get; set; }
        public object AllowCustomHeaderButtonsGlyphSkinning { get; set; }
    }
}
