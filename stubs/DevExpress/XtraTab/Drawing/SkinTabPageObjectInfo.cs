// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinTabPageObjectInfo.
namespace DevExpress.XtraTab.Drawing
{
    public class SkinTabPageObjectInfo : TabPageObjectInfo
    {
        public SkinTabPageObjectInfo() { }
        public SkinTabPageObjectInfo(IXtraTabPage page) : base(page) { }
    }
}
