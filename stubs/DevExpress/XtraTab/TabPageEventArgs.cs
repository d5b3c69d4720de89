// Stand-in for the DevExpress WinForms suite (not served by any registry): TabPageEventArgs.
using System;

namespace DevExpress.XtraTab
{
    public class TabPageEventArgs : EventArgs
    {
        public TabPageEventArgs(XtraTabPage page) { Page = page; }
        public XtraTabPage Page { get; }
    }
}
