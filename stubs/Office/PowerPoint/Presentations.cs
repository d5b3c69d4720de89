// Stand-in for Microsoft.Office.Interop.PowerPoint.Presentations: the open presentations by 1-based index or name; Open opens a
// file and makes it the active one, raising the open and activation events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.PowerPoint
{
    public class Presentations : IEnumerable
    {
        private readonly List<Presentation> items = new List<Presentation>();
        private readonly Application application;

        internal Presentations(Application application) { this.application = application; }

        public int Count => items.Count;

        public Presentation this[object Index]
        {
            get
            {
                // A name or path that matches no open presentation gives null in this stub, unlike
                // PowerPoint, which throws. Open relies on that null to tell that a file is not
                // yet open.
                if (Index is string name)
                    return items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) || x.FullName == name);
                return items[Convert.ToInt32(Index) - 1];
            }
        }

        internal Presentation Active { get; private set; }

        public Presentation Open(object FileName, object ReadOnly = null, object Format = null, object Password = null)
        {
            string path = HostPath.Full(Convert.ToString(FileName));
            if (!File.Exists(path)) throw new FileNotFoundException("Cannot find " + path, path);
            Presentation doc = this[path];
            if (doc == null)
            {
                doc = new Presentation(application, path);
                items.Add(doc);
                HostEvents.Raise(application.PresentationOpenHandlers, doc);
            }
            Activate(doc);
            return doc;
        }

        internal void Activate(Presentation doc)
        {
            if (Active != null && Active != doc)
                HostEvents.Raise(application.WindowDeactivateHandlers, Active, Active.Window);
            Active = doc;
            HostEvents.Raise(application.WindowActivateHandlers, doc, doc.Window);
        }

        internal bool Close(Presentation doc)
        {
            HostEvents.Raise(application.PresentationCloseHandlers, doc);
            HostEvents.Raise(application.WindowDeactivateHandlers, doc, doc.Window);
            items.Remove(doc);
            Active = null;
            if (items.Count > 0) Activate(items[items.Count - 1]);
            return true;
        }

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
