// Stand-in for the DevExpress WinForms suite (not served by any registry): TabPageObjectInfo.
using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraTab.Drawing
{
    /// <summary>What a tab page painter draws: one page header.</summary>
    public class TabPageObjectInfo : ObjectInfoArgs
    {
        public TabPageObjectInfo() { }
        public TabPageObjectInfo(IXtraTabPage page) { Page = page; }
        public IXtraTabPage Page { get; set; }
        public AppearanceObject Appearance { get; set; } = new AppearanceObject();
    }
}
