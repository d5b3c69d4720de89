// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonItemStyles.
using System;

namespace DevExpress.XtraBars.Ribbon
{
    [Flags]
    public enum RibbonItemStyles
    {
        Default = 0,
        Large = 1,
        SmallWithText = 2,
        SmallWithoutText = 4,
        All = 7
    }
}
