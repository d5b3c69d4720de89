// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.LineStyle.
namespace DevExpress.XtraTreeList
{
    public enum LineStyle
    {
        None = 0,
        Percent50 = 1,
        Solid = 2,
        Dark = 3,
        Light = 4,
        Wide = 5,
        Large = 6
    }
}
