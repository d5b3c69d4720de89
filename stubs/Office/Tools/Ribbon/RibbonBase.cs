// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonBase: a designer ribbon (its tabs, the kind of
// window it shows for); Load is raised when the add-in's ribbons are loaded.
using System.Collections.Generic;
using System.ComponentModel;

namespace Microsoft.Office.Tools.Ribbon
{
    public class RibbonBase : Component, IRibbonExtension
    {
        public RibbonBase(RibbonFactory factory)
        {
            Factory = factory;
            factory.Ribbons.Add(this);
        }

        public RibbonFactory Factory { get; }
        public string Name { get; set; } = "";
        public string RibbonType { get; set; } = "";
        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();

        public event RibbonUIEventHandler Load;

        internal void RaiseLoad() => Microsoft.Office.Core.HostEvents.Raise(Load, this, new RibbonUIEventArgs(this));
    }
}
