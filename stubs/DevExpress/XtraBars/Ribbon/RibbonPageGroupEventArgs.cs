// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs.
using System;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroupEventArgs : EventArgs
    {
        internal RibbonPageGroupEventArgs()
        {
        }
    }
}
