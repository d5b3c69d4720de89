// Stand-in for Microsoft.Office.Interop.Outlook.Items: the items of a folder by 1-based index, in
// the order they came in (file time, then name).
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Microsoft.Office.Interop.Outlook
{
    public class Items : IEnumerable
    {
        private readonly List<OutlookItem> items;

        internal Items(MAPIFolder folder)
        {
            items = Directory.GetFiles(folder.FolderPath, "*.msg")
                .OrderBy(f => File.GetLastWriteTimeUtc(f)).ThenBy(f => f)
                .Select(f => OutlookItem.Open(f, folder)).ToList();
        }

        public int Count => items.Count;

        public object this[object Index] => items[System.Convert.ToInt32(Index) - 1];

        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}
