// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinViewInfoRegistrator.
using DevExpress.XtraTab.ViewInfo;

namespace DevExpress.XtraTab.Registrator
{
    public class SkinViewInfoRegistrator : BaseViewInfoRegistrator
    {
        public override string ViewName => "Skin";
        public override BaseTabControlViewInfo CreateViewInfo(IXtraTab tabControl) => new SkinTabControlViewInfo(tabControl);
    }
}
