// Stand-in for LogicNP.EZNamespaceExtensions.ChildrenType: the kinds of children asked for, the shell's
// SHCONTF_FOLDERS (0x20) and SHCONTF_NONFOLDERS (0x40) bits.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    [Flags]
    public enum ChildrenType
    {
        Folders = 0x20,
        Files = 0x40
    }
}
