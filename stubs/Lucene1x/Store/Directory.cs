// Stand-in for Lucene.Net 1.x Lucene.Net.Store.Directory: the place an index is kept, here a
// Lucene.Net 4.8 directory.
extern alias L48;

namespace Lucene.Net.Store
{
    public abstract class Directory
    {
        internal abstract L48::Lucene.Net.Store.Directory Inner { get; }

        /// <summary>The folder of the index (used to find a writer open on it).</summary>
        internal abstract string Path { get; }

        public void Close()
        {
            Inner.Dispose();
        }
    }
}
