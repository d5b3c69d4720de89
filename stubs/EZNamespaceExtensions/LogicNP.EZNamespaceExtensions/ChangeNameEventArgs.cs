// Stand-in for LogicNP.EZNamespaceExtensions.ChangeNameEventArgs: the name typed for an item being renamed.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class ChangeNameEventArgs : EventArgs
    {
        internal ChangeNameEventArgs(string newName)
        {
            NewName = newName;
        }

        public string NewName { get; private set; }
    }
}
