// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinTabControlViewInfo.
using DevExpress.Skins;

namespace DevExpress.XtraTab.ViewInfo
{
    public class SkinTabControlViewInfo : BaseTabControlViewInfo
    {
        public SkinTabControlViewInfo(IXtraTab tabControl) : base(tabControl) { }
        /// <summary>The skin element of the page area (no margins: pages are plain).</summary>
        protected SkinElement SkinPane { get; } = new SkinElement("TabPane");
    }
}
