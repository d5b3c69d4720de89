// Stand-in for Microsoft.Web.Administration.ApplicationDefaults: what a site's applications get when
// they name nothing themselves (the application pool).
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ApplicationDefaults
    {
        readonly XElement element;

        internal ApplicationDefaults(XElement element) { this.element = element; }

        public string ApplicationPoolName
        {
            get { return (string)element.Attribute("applicationPool") ?? "DefaultAppPool"; }
            set { element.SetAttributeValue("applicationPool", value); }
        }
    }
}
