// Stand-in for Microsoft.Office.Interop.Outlook.Inspectors: the open inspector windows; opening an
// item raises NewInspector; a closed one leaves.
using System.Collections;
using System.Collections.Generic;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    public class Inspectors : IEnumerable
    {
        private readonly List<Inspector> items = new List<Inspector>();

        public int Count => items.Count;

        public Inspector this[object Index] => items[System.Convert.ToInt32(Index) - 1];

        public event InspectorsEvents_NewInspectorEventHandler NewInspector;

        /// <summary>
        /// Outlook offers a public Inspectors.Add. Here an inspector is made only by this internal
        /// Open.
        /// </summary>
        internal Inspector Open(object item)
        {
            var inspector = new Inspector(item) { Owner = this };
            items.Add(inspector);
            HostEvents.Raise(NewInspector, inspector);
            inspector.Display();
            return inspector;
        }

        internal void Remove(Inspector inspector) { items.Remove(inspector); }

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
