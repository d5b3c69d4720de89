// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Nodes.Operations.TreeListOperation, an operation run on tree list nodes
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Nodes.Operations
{
    public abstract class TreeListOperation
    {
        public abstract void Execute(TreeListNode node);
    }
}
