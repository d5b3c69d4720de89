// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.BeforeExpandEventArgs.
using System;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class BeforeExpandEventArgs : NodeEventArgs
    {
        internal BeforeExpandEventArgs(TreeListNode node) : base(node)
        {

        }

        internal bool CanExpand { get; set; }
    }
}
