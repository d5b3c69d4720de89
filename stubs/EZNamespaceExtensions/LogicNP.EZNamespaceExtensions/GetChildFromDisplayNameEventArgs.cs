// Stand-in for LogicNP.EZNamespaceExtensions.GetChildFromDisplayNameEventArgs: a name typed into the shell
// (address bar, a dialog's file name box) to find a child by; AssumeChildExists when a Save dialog names a new
// file.
using System;

namespace LogicNP.EZNamespaceExtensions
{
    public class GetChildFromDisplayNameEventArgs : EventArgs
    {
        internal GetChildFromDisplayNameEventArgs(string displayName, bool assumeChildExists)
        {
            DisplayName = displayName;
            AssumeChildExists = assumeChildExists;
        }

        public string DisplayName { get; set; }
        public bool AssumeChildExists { get; private set; }
    }
}
