// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonGroup: a group of controls on a ribbon tab.
using System.Collections.Generic;

namespace Microsoft.Office.Tools.Ribbon
{
    public class RibbonGroup : RibbonControl
    {
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }
}
