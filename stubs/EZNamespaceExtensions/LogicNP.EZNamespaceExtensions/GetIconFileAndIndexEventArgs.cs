// Stand-in for LogicNP.EZNamespaceExtensions.GetIconFileAndIndexEventArgs: the icon an item names for the shell.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class GetIconFileAndIndexEventArgs : EventArgs
    {
        public IconExtractMode IconExtractMode { get; set; }

        /// <summary>An icon file, or the name of a resource embedded in the extension's assembly.</summary>
        public string IconFile { get; set; }
    }
}
