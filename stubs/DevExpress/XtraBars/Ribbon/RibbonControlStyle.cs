// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonControlStyle.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonControlStyle
    {
        Default = 0,
        Office2007 = 1,
        Office2010 = 2,
        Office2013 = 3,
        Office2019 = 4
    }
}
