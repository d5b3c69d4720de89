// Stand-in for Microsoft.Web.Administration.Site: one IIS site (name, run state, bindings,
// applications and the pool its new applications get).
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class Site
    {
        readonly ServerManager manager;
        internal readonly XElement Element;

        internal Site(ServerManager manager, XElement element)
        {
            this.manager = manager;
            Element = element;
        }

        public string Name { get { return (string)Element.Attribute("name"); } }

        public ObjectState State { get { return ServerManager.StateOf(Element); } }

        public ObjectState Start() { return manager.SetState(Element, ObjectState.Started); }

        public ObjectState Stop() { return manager.SetState(Element, ObjectState.Stopped); }

        public BindingCollection Bindings { get { return new BindingCollection(Child("bindings")); } }

        public ApplicationCollection Applications { get { return new ApplicationCollection(this); } }

        public ApplicationDefaults ApplicationDefaults { get { return new ApplicationDefaults(Child("applicationDefaults")); } }

        XElement Child(string name)
        {
            XElement child = Element.Element(name);
            if (child == null) Element.Add(child = new XElement(name));
            return child;
        }
    }
}
