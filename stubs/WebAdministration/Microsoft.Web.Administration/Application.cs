// Stand-in for Microsoft.Web.Administration.Application: an application of a site (its path and the
// application pool it runs in).
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class Application
    {
        readonly Site site;
        internal readonly XElement Element;

        internal Application(Site site, XElement element)
        {
            this.site = site;
            Element = element;
        }

        public string Path { get { return (string)Element.Attribute("path"); } }

        /// <summary>Its own pool, else the site's default one.</summary>
        public string ApplicationPoolName
        {
            get { return (string)Element.Attribute("applicationPool") ?? site.ApplicationDefaults.ApplicationPoolName; }
            set { Element.SetAttributeValue("applicationPool", value); }
        }
    }
}
