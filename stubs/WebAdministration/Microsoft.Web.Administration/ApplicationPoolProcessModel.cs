// Stand-in for Microsoft.Web.Administration.ApplicationPoolProcessModel: the worker process settings of
// an application pool (identity, user profile, idle timeout, number of processes).
using System;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ApplicationPoolProcessModel
    {
        readonly XElement element;

        internal ApplicationPoolProcessModel(XElement element) { this.element = element; }

        public ProcessModelIdentityType IdentityType
        {
            get { return (ProcessModelIdentityType)Enum.Parse(typeof(ProcessModelIdentityType), (string)element.Attribute("identityType") ?? "ApplicationPoolIdentity"); }
            set { element.SetAttributeValue("identityType", value.ToString()); }
        }

        public bool LoadUserProfile
        {
            get { return (bool?)element.Attribute("loadUserProfile") ?? false; }
            set { element.SetAttributeValue("loadUserProfile", value); }
        }

        public TimeSpan IdleTimeout
        {
            get { string value = (string)element.Attribute("idleTimeout"); return value == null ? TimeSpan.FromMinutes(20) : TimeSpan.Parse(value); }
            set { element.SetAttributeValue("idleTimeout", value.ToString()); }
        }

        public long MaxProcesses
        {
            get { return (long?)element.Attribute("maxProcesses") ?? 1; }
            set { element.SetAttributeValue("maxProcesses", value); }
        }
    }
}
