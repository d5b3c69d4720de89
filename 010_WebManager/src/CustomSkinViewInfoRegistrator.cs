/*
 * Supplies each tab control with a CustomSkinTabControlViewInfo instead of the standard skinned
 * tab view info.
 */
using DevExpress.XtraTab.Registrator;
using DevExpress.XtraTab.ViewInfo;
using DevExpress.XtraTab;

class CustomSkinViewInfoRegistrator : SkinViewInfoRegistrator
{
    public override BaseTabControlViewInfo CreateViewInfo(IXtraTab tabControl)
    {
        return new CustomSkinTabControlViewInfo(tabControl);
    }
}
