// Stand-in for the DevExpress WinForms suite (not served by any registry): SkinTabPagePainter.
namespace DevExpress.XtraTab.Drawing
{
    public class SkinTabPagePainter : TabPagePainter
    {
        public SkinTabPagePainter() { }
        public SkinTabPagePainter(IXtraTab tabControl) { TabControl = tabControl; }
        public IXtraTab TabControl { get; }
    }
}
