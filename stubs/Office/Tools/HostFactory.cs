// Part of the VSTO stand-in (no such type in VSTO): the factory the runtime (a host example) makes
// for an add-in; it is the factory of every host (Excel, Word, PowerPoint, Outlook).
using System;

namespace Microsoft.Office.Tools
{
    public class HostFactory : Excel.ApplicationFactory, Word.ApplicationFactory, Outlook.Factory
    {
        private readonly Ribbon.RibbonFactory ribbonFactory = new Ribbon.RibbonFactory();

        public Ribbon.RibbonFactory GetRibbonFactory() => ribbonFactory;

        public CustomTaskPaneCollection CreateCustomTaskPaneCollection(IServiceProvider serviceProvider, object hostItemProvider, string primaryCookie, string identifier, object containerComponent)
            => new CustomTaskPaneCollection();

        public SmartTagCollection CreateSmartTagCollection(IServiceProvider serviceProvider, object hostItemProvider, string primaryCookie, string identifier, object containerComponent)
            => new SmartTagCollection();
    }
}
