// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonTab: a ribbon tab with its groups.
using System.Collections.Generic;

namespace Microsoft.Office.Tools.Ribbon
{
    public class RibbonTab : RibbonControl
    {
        public IList<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
    }
}
