// Stand-in for Microsoft.Office.Interop.Excel.Workbooks: the open workbooks by 1-based index or name; Open opens a
// file and makes it the active one, raising the open and activation events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbooks : IEnumerable
    {
        private readonly List<Workbook> items = new List<Workbook>();
        private readonly Application application;

        internal Workbooks(Application application) { this.application = application; }

        public int Count => items.Count;

        public Workbook this[object Index]
        {
            get
            {
                // A name that no open workbook has gives null here, where Excel raises a subscript
                // out of range error.
                if (Index is string name)
                    return items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) || x.FullName == name);
                return items[Convert.ToInt32(Index) - 1];
            }
        }

        internal Workbook Active { get; private set; }

        /// <summary>
        /// UpdateLinks, ReadOnly, Format and Password are ignored here, though Excel applies them.
        /// A missing file throws FileNotFoundException rather than Excel's COMException.
        /// </summary>
        public Workbook Open(object FileName, object UpdateLinks = null, object ReadOnly = null, object Format = null, object Password = null)
        {
            string path = HostPath.Full(Convert.ToString(FileName));
            if (!File.Exists(path)) throw new FileNotFoundException("Cannot find " + path, path);
            Workbook doc = this[path];
            if (doc == null)
            {
                doc = new Workbook(application, path);
                items.Add(doc);
                HostEvents.Raise(application.WorkbookOpenHandlers, doc);
            }
            Activate(doc);
            return doc;
        }

        internal void Activate(Workbook doc)
        {
            if (Active != null && Active != doc)
                HostEvents.Raise(application.WindowDeactivateHandlers, Active, Active.Window);
            Active = doc;
            HostEvents.Raise(application.WorkbookActivateHandlers, doc);
            HostEvents.Raise(application.WindowActivateHandlers, doc, doc.Window);
        }

        internal bool Close(Workbook doc)
        {
            object[] args = { doc, false };
            HostEvents.Raise(application.WorkbookBeforeCloseHandlers, args);
            if ((bool)args[1]) return false;
            HostEvents.Raise(application.WindowDeactivateHandlers, doc, doc.Window);
            items.Remove(doc);
            Active = null;
            if (items.Count > 0) Activate(items[items.Count - 1]);
            return true;
        }

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
