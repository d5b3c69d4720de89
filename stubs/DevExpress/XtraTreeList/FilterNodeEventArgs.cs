// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.FilterNodeEventArgs.
using System;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class FilterNodeEventArgs : NodeEventArgs
    {
        internal FilterNodeEventArgs(TreeListNode node) : base(node)
        {

        }

        public bool Handled { get; set; }
    }
}
