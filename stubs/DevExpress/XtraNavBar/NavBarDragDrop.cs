// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarDragDrop.
using System;

namespace DevExpress.XtraNavBar
{
    [Flags]
    public enum NavBarDragDrop { None = 0, AllowDrag = 1, AllowDrop = 2, AllowOuterDrop = 4, Default = 8 }
}
