// Stand-in for Lucene.Net 1.x Lucene.Net.Index.IndexReader: tells whether a folder holds an
// index, opens the index of a directory, deletes the documents holding a term (committed on
// Close) and clears a stale write lock, through Lucene.Net 4.8. A delete while an IndexWriter of this process is open on the folder
// goes through that writer; otherwise a writer is opened for it and committed on Close.
extern alias L48;
using L48Index = L48::Lucene.Net.Index;

namespace Lucene.Net.Index
{
    public class IndexReader
    {
        private readonly Store.Directory directory;
        private L48Index.DirectoryReader reader;
        private L48Index.IndexWriter deleter;
        private bool ownDeleter;

        private IndexReader(Store.Directory directory)
        {
            this.directory = directory;
            reader = IndexWriter.Run(() => L48Index.DirectoryReader.Open(directory.Inner));
        }

        public static IndexReader Open(Store.Directory directory)
        {
            return new IndexReader(directory);
        }

        /// <summary>Whether the folder holds an index.</summary>
        public static bool IndexExists(string directory)
        {
            if (!System.IO.Directory.Exists(directory))
                return false;
            using (var dir = L48::Lucene.Net.Store.FSDirectory.Open(new System.IO.DirectoryInfo(directory)))
                return L48Index.DirectoryReader.IndexExists(dir);
        }

        /// <summary>
        /// Releases the write lock of the index. A lock held by a writer of this process stays:
        /// deletions go through that writer.
        /// </summary>
        public static void Unlock(Store.Directory directory)
        {
            if (IndexWriter.OpenOn(directory.Path) == null)
                L48Index.IndexWriter.Unlock(directory.Inner);
        }

        /// <summary>Deletes every document holding the term; gives how many there were.</summary>
        public int Delete(Term term)
        {
            int count = reader.DocFreq(term.Inner);
            if (deleter == null)
            {
                deleter = IndexWriter.OpenOn(directory.Path);
                if (deleter == null)
                {
                    var config = new L48Index.IndexWriterConfig(L48::Lucene.Net.Util.LuceneVersion.LUCENE_48, null);
                    config.OpenMode = L48Index.OpenMode.APPEND;
                    deleter = IndexWriter.Run(() => new L48Index.IndexWriter(directory.Inner, config));
                    ownDeleter = true;
                }
            }
            IndexWriter.Run(() => deleter.DeleteDocuments(term.Inner));
            return count;
        }

        public void Close()
        {
            try
            {
                if (deleter != null)
                {
                    if (ownDeleter)
                        IndexWriter.Run(() => deleter.Dispose());
                    else
                        IndexWriter.Run(() => deleter.Commit());
                }
            }
            finally
            {
                deleter = null;
                if (reader != null)
                    reader.Dispose();
                reader = null;
            }
        }
    }
}
