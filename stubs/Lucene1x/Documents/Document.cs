// Stand-in for Lucene.Net 1.x Lucene.Net.Documents.Document: the fields of one index entry,
// kept as a Lucene.Net 4.8 document.
extern alias L48;

namespace Lucene.Net.Documents
{
    public sealed class Document
    {
        internal L48::Lucene.Net.Documents.Document Inner { get; } = new L48::Lucene.Net.Documents.Document();

        public void Add(Field field)
        {
            Inner.Add(field.Inner);
        }
    }
}
