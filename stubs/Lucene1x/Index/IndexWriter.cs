// Stand-in for Lucene.Net 1.x Lucene.Net.Index.IndexWriter: adds documents to the index in a
// folder (create makes a new, empty index at once, as 1.x did), merges it down (Optimize) and
// commits on Close, through a Lucene.Net 4.8 IndexWriter. While it is open it holds the index's
// write lock; deletions an IndexReader makes on the same folder meanwhile go through it (1.x
// kept them in per-segment files that the writer's commit left in place). Lucene.Net 4.8's lock
// and end-of-file failures surface with the 1.x messages "Lock obtain timed out" and
// "read past EOF".
extern alias L48;
using System;
using System.Collections.Generic;
using System.IO;
using Lucene.Net.Analysis;
using Lucene.Net.Documents;
using L48Index = L48::Lucene.Net.Index;
using L48Store = L48::Lucene.Net.Store;

namespace Lucene.Net.Index
{
    public class IndexWriter
    {
        private static readonly Dictionary<string, IndexWriter> open = new Dictionary<string, IndexWriter>(StringComparer.Ordinal);

        private readonly string path;
        private readonly L48Store.FSDirectory directory;
        private L48Index.IndexWriter inner;

        public IndexWriter(string path, Analyzer a, bool create)
        {
            this.path = Path.GetFullPath(path);
            directory = L48Store.FSDirectory.Open(new DirectoryInfo(this.path), new L48Store.SimpleFSLockFactory());
            var config = new L48Index.IndexWriterConfig(L48::Lucene.Net.Util.LuceneVersion.LUCENE_48, a.Inner);
            config.OpenMode = create ? L48Index.OpenMode.CREATE : L48Index.OpenMode.APPEND;
            config.WriteLockTimeout = 1000;
            inner = Run(() => new L48Index.IndexWriter(directory, config));
            if (create)
                Run(() => inner.Commit());
            lock (open)
                open[this.path] = this;
        }

        /// <summary>The writer open on that folder, or null.</summary>
        internal static L48Index.IndexWriter OpenOn(string path)
        {
            lock (open)
                return open.TryGetValue(path, out IndexWriter writer) ? writer.inner : null;
        }

        public void AddDocument(Document doc)
        {
            Run(() => inner.AddDocument(doc.Inner));
        }

        public void Optimize()
        {
            Run(() => inner.ForceMerge(1));
        }

        public void Close()
        {
            if (inner == null)
                return;
            lock (open)
                if (open.TryGetValue(path, out IndexWriter writer) && writer == this)
                    open.Remove(path);
            try
            {
                Run(() => inner.Dispose());
            }
            finally
            {
                inner = null;
                directory.Dispose();
            }
        }

        internal static void Run(Action action)
        {
            Run(() => { action(); return 0; });
        }

        internal static T Run<T>(Func<T> action)
        {
            try
            {
                return action();
            }
            catch (L48Store.LockObtainFailedException)
            {
                throw new IOException("Lock obtain timed out");
            }
            catch (EndOfStreamException)
            {
                throw new IOException("read past EOF");
            }
        }
    }
}
