// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarItemLinkAlignment.
namespace DevExpress.XtraBars
{
    public enum BarItemLinkAlignment
    {
        Default = 0,
        Left = 1,
        Right = 2,
        Near = 1,
        Far = 2
    }
}
