// Stand-in for Microsoft.Web.Administration.SiteCollection: the sites of the IIS configuration
// (site elements under system.applicationHost/sites).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class SiteCollection : IEnumerable<Site>
    {
        readonly ServerManager manager;
        readonly XElement section;

        internal SiteCollection(ServerManager manager, XElement section)
        {
            this.manager = manager;
            this.section = section;
        }

        /// <summary>The site of that name (case ignored, as IIS does), or null.</summary>
        public Site this[string name]
        {
            get { return this.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>
        /// A new site with the next free id, one binding ("address:port:host") and its root
        /// application on physicalPath.
        /// </summary>
        public Site Add(string name, string bindingProtocol, string bindingInformation, string physicalPath)
        {
            if (this[name] != null) throw new InvalidOperationException("Cannot add duplicate collection entry of type 'site' with unique key attribute 'name' set to '" + name + "'");
            int id = section.Elements("site").Select(s => (int?)s.Attribute("id") ?? 0).DefaultIfEmpty(0).Max() + 1;
            var site = new XElement("site", new XAttribute("name", name), new XAttribute("id", id), new XAttribute("state", "Started"),
                new XElement("application", new XAttribute("path", "/"),
                    new XElement("virtualDirectory", new XAttribute("path", "/"), new XAttribute("physicalPath", physicalPath))),
                new XElement("bindings",
                    new XElement("binding", new XAttribute("protocol", bindingProtocol), new XAttribute("bindingInformation", bindingInformation))));
            section.Add(site);
            return new Site(manager, site);
        }

        public void Remove(Site element)
        {
            if (element == null) throw new ArgumentNullException("element");
            element.Element.Remove();
        }

        public IEnumerator<Site> GetEnumerator()
        {
            return section.Elements("site").Select(e => new Site(manager, e)).ToList().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
