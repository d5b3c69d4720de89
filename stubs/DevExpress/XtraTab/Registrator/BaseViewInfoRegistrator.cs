// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseViewInfoRegistrator.
using DevExpress.XtraTab.ViewInfo;

namespace DevExpress.XtraTab.Registrator
{
    /// <summary>A paint style of tab controls: makes its view infos.</summary>
    public class BaseViewInfoRegistrator
    {
        public virtual string ViewName => "BaseView";
        public virtual BaseTabControlViewInfo CreateViewInfo(IXtraTab tabControl) => new BaseTabControlViewInfo(tabControl);
    }
}
