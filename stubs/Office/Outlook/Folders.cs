// Stand-in for Microsoft.Office.Interop.Outlook.Folders: the subfolders of a folder (none are kept
// below the default folders here).
using System.Collections;

namespace Microsoft.Office.Interop.Outlook
{
    public class Folders : IEnumerable
    {
        public int Count => 0;

        public IEnumerator GetEnumerator() => new object[0].GetEnumerator();
    }
}
