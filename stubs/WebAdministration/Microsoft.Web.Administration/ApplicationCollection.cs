// Stand-in for Microsoft.Web.Administration.ApplicationCollection: the applications of a site, by path.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ApplicationCollection : IEnumerable<Application>
    {
        readonly Site site;

        internal ApplicationCollection(Site site) { this.site = site; }

        /// <summary>The application at that path (case ignored), or null.</summary>
        public Application this[string path]
        {
            get { return this.FirstOrDefault(a => string.Equals(a.Path, path, StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>A new application at path ("/Docs") whose root folder is physicalPath.</summary>
        public Application Add(string path, string physicalPath)
        {
            if (this[path] != null) throw new InvalidOperationException("The specified path already exists.");
            var application = new XElement("application", new XAttribute("path", path),
                new XElement("virtualDirectory", new XAttribute("path", "/"), new XAttribute("physicalPath", physicalPath)));
            XElement last = site.Element.Elements("application").LastOrDefault();
            if (last != null) last.AddAfterSelf(application);
            else site.Element.AddFirst(application);
            return new Application(site, application);
        }

        public void Remove(Application element)
        {
            if (element == null) throw new ArgumentNullException("element");
            element.Element.Remove();
        }

        public IEnumerator<Application> GetEnumerator()
        {
            return site.Element.Elements("application").Select(a => new Application(site, a)).ToList().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
