// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs: the control clicked.
using System;

namespace Microsoft.Office.Tools.Ribbon
{
    /// <summary>
    /// Holds the control passed in.
    /// </summary>
    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control) { Control = control; }
        public RibbonControl Control { get; }
    }
}
