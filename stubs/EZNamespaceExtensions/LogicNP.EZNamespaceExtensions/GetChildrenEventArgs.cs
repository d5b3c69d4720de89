// Stand-in for LogicNP.EZNamespaceExtensions.GetChildrenEventArgs: which kinds of children the shell lists.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class GetChildrenEventArgs : EventArgs
    {
        public GetChildrenEventArgs(ChildrenType childrenType)
        {
            ChildrenType = childrenType;
        }

        public ChildrenType ChildrenType { get; private set; }
    }
}
