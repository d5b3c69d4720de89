// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.BeforeFocusNodeEventArgs.
using System;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class BeforeFocusNodeEventArgs : NodeEventArgs
    {
        internal BeforeFocusNodeEventArgs(TreeListNode oldNode, TreeListNode node) : base(node)
        {
            OldNode = oldNode;
        }

        public TreeListNode OldNode { get; private set; }
        /// <summary>
        /// Starts false in this stub; in DevExpress it starts true.
        /// </summary>
        public bool CanFocus { get; set; }
    }
}
