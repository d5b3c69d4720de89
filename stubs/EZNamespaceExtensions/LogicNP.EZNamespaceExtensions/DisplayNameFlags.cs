// Stand-in for LogicNP.EZNamespaceExtensions.DisplayNameFlags: what a display name is asked for, the shell's
// SHGDN_* bits: for editing (the name a rename starts from) or for parsing as a file-system path.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    [Flags]
    public enum DisplayNameFlags
    {
        ForEditing = 0x1000,
        ForceFileSystem = 0x8000
    }
}
