// Stand-in for Microsoft.Web.Administration.ServerManager: the IIS configuration of this machine.
// It is kept in one XML file shaped like applicationHost.config (the environment variable
// IIS_APPHOST_CONFIG names it, by default ~/.config/IIS/applicationHost.config); a missing file is
// a fresh IIS: the pool DefaultAppPool and the site "Default Web Site" on port 80. Changes are
// written by CommitChanges; Start and Stop of a site or pool take effect at once, as they do in IIS.
using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Web.Administration
{
    public sealed class ServerManager : IDisposable
    {
        readonly string path;
        internal readonly XDocument Document;

        public ServerManager()
        {
            path = Environment.GetEnvironmentVariable("IIS_APPHOST_CONFIG");
            if (string.IsNullOrEmpty(path))
                path = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "IIS"), "applicationHost.config");
            Document = File.Exists(path) ? XDocument.Load(path) : FreshInstall();
        }

        public SiteCollection Sites { get { return new SiteCollection(this, Section("sites")); } }

        public ApplicationPoolCollection ApplicationPools { get { return new ApplicationPoolCollection(this, Section("applicationPools")); } }

        /// <summary>
        /// Writes the configuration. Run states are not configuration: a site or pool already in
        /// the file keeps the state it has there (Start and Stop write it at once).
        /// </summary>
        public void CommitChanges()
        {
            if (File.Exists(path))
            {
                XDocument saved = XDocument.Load(path);
                foreach (XElement element in Document.Descendants().Where(e => e.Attribute("state") != null))
                {
                    XElement same = Same(saved, element);
                    if (same != null && same.Attribute("state") != null) element.SetAttributeValue("state", (string)same.Attribute("state"));
                }
            }
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            Document.Save(path);
        }

        /// <summary>Nothing to release: the file is read when made and written by CommitChanges.</summary>
        public void Dispose()
        {
        }

        XElement Section(string name)
        {
            XElement host = Document.Root.Element("system.applicationHost");
            if (host == null) Document.Root.Add(host = new XElement("system.applicationHost"));
            XElement section = host.Element(name);
            if (section == null) host.Add(section = new XElement(name));
            return section;
        }

        /// <summary>
        /// Sets the state of a site or pool (element kind "site" or "add" under applicationPools)
        /// here and in the file, leaving the file's other entries and uncommitted changes alone.
        /// </summary>
        internal ObjectState SetState(XElement element, ObjectState state)
        {
            element.SetAttributeValue("state", state.ToString());
            if (File.Exists(path))
            {
                XDocument saved = XDocument.Load(path);
                XElement same = Same(saved, element);
                if (same != null)
                {
                    same.SetAttributeValue("state", state.ToString());
                    saved.Save(path);
                }
            }
            return state;
        }

        /// <summary>The site or pool of the same kind and name in another copy of the configuration.</summary>
        static XElement Same(XDocument document, XElement element)
        {
            return document.Descendants(element.Name).FirstOrDefault(e => e.Parent.Name == element.Parent.Name
                && string.Equals((string)e.Attribute("name"), (string)element.Attribute("name"), StringComparison.OrdinalIgnoreCase));
        }

        internal static ObjectState StateOf(XElement element)
        {
            string state = (string)element.Attribute("state");
            return state == null ? ObjectState.Started : (ObjectState)Enum.Parse(typeof(ObjectState), state, true);
        }

        static XDocument FreshInstall()
        {
            return new XDocument(new XElement("configuration",
                new XElement("system.applicationHost",
                    new XElement("applicationPools",
                        new XElement("add", new XAttribute("name", "DefaultAppPool"), new XAttribute("state", "Started"))),
                    new XElement("sites",
                        new XElement("site", new XAttribute("name", "Default Web Site"), new XAttribute("id", 1), new XAttribute("state", "Started"),
                            new XElement("application", new XAttribute("path", "/"),
                                new XElement("virtualDirectory", new XAttribute("path", "/"), new XAttribute("physicalPath", @"%SystemDrive%\inetpub\wwwroot"))),
                            new XElement("bindings",
                                new XElement("binding", new XAttribute("protocol", "http"), new XAttribute("bindingInformation", "*:80:"))))))));
        }
    }
}
