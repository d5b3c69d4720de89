// Stand-in for Microsoft.Web.Administration.BindingCollection: the bindings of a site.
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    /// <summary>
    /// Read-only here; the library's collection also adds and removes bindings.
    /// </summary>
    public sealed class BindingCollection : IEnumerable<Binding>
    {
        readonly XElement element;

        internal BindingCollection(XElement element) { this.element = element; }

        public IEnumerator<Binding> GetEnumerator()
        {
            return element.Elements("binding").Select(b => new Binding(b)).ToList().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
