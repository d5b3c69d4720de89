// Stand-in for Microsoft.Office.Core.RibbonControlSize: a ribbon control's size.
namespace Microsoft.Office.Core
{
    public enum RibbonControlSize
    {
        RibbonControlSizeRegular = 0,
        RibbonControlSizeLarge = 1
    }
}
