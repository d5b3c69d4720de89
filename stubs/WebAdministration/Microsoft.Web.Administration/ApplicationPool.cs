// Stand-in for Microsoft.Web.Administration.ApplicationPool: one application pool, its run state and
// the settings the web manager gives it.
using System;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ApplicationPool
    {
        readonly ServerManager manager;
        internal readonly XElement Element;

        internal ApplicationPool(ServerManager manager, XElement element)
        {
            this.manager = manager;
            Element = element;
        }

        public string Name { get { return (string)Element.Attribute("name"); } }

        public ObjectState State { get { return ServerManager.StateOf(Element); } }

        public ObjectState Start() { return manager.SetState(Element, ObjectState.Started); }

        public ObjectState Stop() { return manager.SetState(Element, ObjectState.Stopped); }

        public bool AutoStart
        {
            get { return (bool?)Element.Attribute("autoStart") ?? true; }
            set { Element.SetAttributeValue("autoStart", value); }
        }

        public ManagedPipelineMode ManagedPipelineMode
        {
            get { return (ManagedPipelineMode)Enum.Parse(typeof(ManagedPipelineMode), (string)Element.Attribute("managedPipelineMode") ?? "Integrated"); }
            set { Element.SetAttributeValue("managedPipelineMode", value.ToString()); }
        }

        public bool Enable32BitAppOnWin64
        {
            get { return (bool?)Element.Attribute("enable32BitAppOnWin64") ?? false; }
            set { Element.SetAttributeValue("enable32BitAppOnWin64", value); }
        }

        public string ManagedRuntimeVersion
        {
            get { return (string)Element.Attribute("managedRuntimeVersion") ?? ""; }
            set { Element.SetAttributeValue("managedRuntimeVersion", value); }
        }

        public ApplicationPoolProcessModel ProcessModel
        {
            get
            {
                XElement model = Element.Element("processModel");
                // Reading ProcessModel writes an empty processModel element into the pool when it
                // has none, while the library's getter leaves the configuration unchanged until a
                // setting is set.
                if (model == null) Element.Add(model = new XElement("processModel"));
                return new ApplicationPoolProcessModel(model);
            }
        }
    }
}
