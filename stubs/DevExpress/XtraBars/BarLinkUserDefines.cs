// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarLinkUserDefines, which link settings override the item's.
using System;

namespace DevExpress.XtraBars
{
    [Flags]
    public enum BarLinkUserDefines
    {
        None = 0,
        Caption = 1,
        Glyph = 2,
        PaintStyle = 4,
        Width = 8,
        KeyTip = 16,
        AllowEdit = 32
    }
}
