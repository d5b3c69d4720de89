// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs: the ribbon being loaded.
using System;

namespace Microsoft.Office.Tools.Ribbon
{
    public class RibbonUIEventArgs : EventArgs
    {
        public RibbonUIEventArgs(RibbonBase ribbon) { Ribbon = ribbon; }
        public RibbonBase Ribbon { get; }
    }
}
