// Stand-in for the DevExpress WinForms suite (not served by any registry): BreadCrumbSelectedNodeChangedEventArgs.
using System;

namespace DevExpress.XtraEditors
{
    public class BreadCrumbSelectedNodeChangedEventArgs : EventArgs
    {
        public BreadCrumbSelectedNodeChangedEventArgs(BreadCrumbNode oldNode, BreadCrumbNode newNode) { OldNode = oldNode; NewNode = newNode; }
        public BreadCrumbNode OldNode { get; }
        public BreadCrumbNode NewNode { get; }
    }
}
