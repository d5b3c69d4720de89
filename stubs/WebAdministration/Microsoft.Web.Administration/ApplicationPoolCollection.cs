// Stand-in for Microsoft.Web.Administration.ApplicationPoolCollection: the application pools of the IIS
// configuration (add elements under system.applicationHost/applicationPools).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ApplicationPoolCollection : IEnumerable<ApplicationPool>
    {
        readonly ServerManager manager;
        readonly XElement section;

        internal ApplicationPoolCollection(ServerManager manager, XElement section)
        {
            this.manager = manager;
            this.section = section;
        }

        /// <summary>The pool of that name (case ignored), or null.</summary>
        public ApplicationPool this[string name]
        {
            get { return this.FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>A new pool of that name; IIS starts it on commit, so it is Started.</summary>
        public ApplicationPool Add(string name)
        {
            if (this[name] != null) throw new InvalidOperationException("Cannot add duplicate collection entry of type 'add' with unique key attribute 'name' set to '" + name + "'");
            var pool = new XElement("add", new XAttribute("name", name), new XAttribute("state", "Started"));
            section.Add(pool);
            return new ApplicationPool(manager, pool);
        }

        public void Remove(ApplicationPool element)
        {
            if (element == null) throw new ArgumentNullException("element");
            element.Element.Remove();
        }

        public IEnumerator<ApplicationPool> GetEnumerator()
        {
            return section.Elements("add").Select(p => new ApplicationPool(manager, p)).ToList().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
