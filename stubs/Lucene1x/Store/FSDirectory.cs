// Stand-in for Lucene.Net 1.x Lucene.Net.Store.FSDirectory: an index in a folder of the file
// system, opened as a Lucene.Net 4.8 FSDirectory with file-based locks (as 1.x had: the lock is
// a write.lock file, so removing the file releases it).
extern alias L48;
using System.IO;
using L48Store = L48::Lucene.Net.Store;

namespace Lucene.Net.Store
{
    public class FSDirectory : Directory
    {
        private readonly L48Store.FSDirectory inner;
        private readonly string path;

        private FSDirectory(string path)
        {
            this.path = System.IO.Path.GetFullPath(path);
            inner = L48Store.FSDirectory.Open(new DirectoryInfo(this.path), new L48Store.SimpleFSLockFactory());
        }

        internal override L48Store.Directory Inner { get { return inner; } }

        internal override string Path { get { return path; } }

        /// <summary>The index folder at path; create empties it (and makes it when missing).</summary>
        public static FSDirectory GetDirectory(string path, bool create)
        {
            if (create)
            {
                System.IO.Directory.CreateDirectory(path);
                foreach (string file in System.IO.Directory.GetFiles(path))
                    File.Delete(file);
            }
            return new FSDirectory(path);
        }
    }
}
