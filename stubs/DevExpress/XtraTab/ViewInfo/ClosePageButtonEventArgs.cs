// Stand-in for the DevExpress WinForms suite (not served by any registry): ClosePageButtonEventArgs.
using System;

namespace DevExpress.XtraTab.ViewInfo
{
    public class ClosePageButtonEventArgs : EventArgs
    {
        public ClosePageButtonEventArgs(IXtraTabPage page, IXtraTabPage prevPage) { Page = page; PrevPage = prevPage; }
        public IXtraTabPage Page { get; }
        public IXtraTabPage PrevPage { get; }
    }
}
