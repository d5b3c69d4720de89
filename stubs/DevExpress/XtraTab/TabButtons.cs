// Stand-in for the DevExpress WinForms suite (not served by any registry): TabButtons.
using System;

namespace DevExpress.XtraTab
{
    [Flags]
    public enum TabButtons { None = 0, Prev = 1, Next = 2, Close = 4, Default = 8 }
}
