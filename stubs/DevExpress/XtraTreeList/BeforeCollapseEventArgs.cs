// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.BeforeCollapseEventArgs.
using System;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class BeforeCollapseEventArgs : NodeEventArgs
    {
        internal BeforeCollapseEventArgs(TreeListNode node) : base(node)
        {

        }

        public bool CanCollapse { get; set; }
    }
}
