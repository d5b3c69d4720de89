// Part of the Office stand-in (no type of Office): how the hosts name a document's file. Office
// keeps the full path it was given (the add-ins compare it with the paths they keep, written with
// "\" as on Windows), and a name or folder is split off at the last "\" or "/".
namespace Microsoft.Office.Core
{
    public static class HostPath
    {
        /// <summary>The full path of a file given to Open or SaveAs: as given when it is rooted.</summary>
        public static string Full(string path) => System.IO.Path.IsPathRooted(path) ? path : System.IO.Path.GetFullPath(path);

        public static string Name(string fullName) => fullName.Substring(Cut(fullName) + 1);

        /// <summary>The folder of the file; "" for a name without one (a document never saved).</summary>
        public static string Folder(string fullName) => Cut(fullName) < 0 ? "" : fullName.Substring(0, Cut(fullName));

        private static int Cut(string fullName) => fullName.LastIndexOfAny(new[] { '\\', '/' });
    }
}
