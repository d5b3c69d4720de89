// Stand-in for LogicNP.EZNamespaceExtensions.NSEItemAttributes: an item's attributes, the shell's SFGAO_* bits
// (0x10 can rename, 0x20 can delete, 0x80000000 has subfolders, ...), which callers give as numbers.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    [Flags]
    public enum NSEItemAttributes
    {
    }
}
