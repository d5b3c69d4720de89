// Stand-in for Microsoft.Web.Administration.Binding: a protocol and its binding information
// "address:port:host" ("*" for every address, an empty host for every host name).
using System.Net;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class Binding
    {
        readonly XElement element;

        internal Binding(XElement element) { this.element = element; }

        public string Protocol { get { return (string)element.Attribute("protocol"); } }

        /// <summary>
        /// BindingInformation is private in this stub, while the library's Binding exposes it as a
        /// public property that can be read and set.
        /// </summary>
        string BindingInformation { get { return (string)element.Attribute("bindingInformation") ?? ""; } }

        public string Host
        {
            get
            {
                string[] parts = BindingInformation.Split(':');
                return parts.Length > 2 ? parts[parts.Length - 1] : "";
            }
        }

        public IPEndPoint EndPoint
        {
            get
            {
                string information = BindingInformation;
                int hostAt = information.LastIndexOf(':');
                int portAt = hostAt > 0 ? information.LastIndexOf(':', hostAt - 1) : -1;
                if (portAt < 0) return null;
                string address = information.Substring(0, portAt).Trim('[', ']');
                return new IPEndPoint(address == "*" || address == "" ? IPAddress.Any : IPAddress.Parse(address),
                    int.Parse(information.Substring(portAt + 1, hostAt - portAt - 1)));
            }
        }
    }
}
