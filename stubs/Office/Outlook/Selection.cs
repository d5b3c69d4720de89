// Stand-in for Microsoft.Office.Interop.Outlook.Selection: the items selected in an explorer, by
// 1-based index.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public class Selection : IEnumerable
    {
        internal readonly List<object> items = new List<object>();

        public int Count => items.Count;

        public object this[object Index] => items[System.Convert.ToInt32(Index) - 1];

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
