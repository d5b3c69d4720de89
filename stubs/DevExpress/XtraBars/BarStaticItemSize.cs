// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarStaticItemSize.
namespace DevExpress.XtraBars
{
    public enum BarStaticItemSize
    {
        None = 0,
        Content = 1,
        Spring = 2
    }
}
